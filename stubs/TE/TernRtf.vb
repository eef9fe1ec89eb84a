' Stand-in for the SubSystems.TE Tern control: reads and writes its documents as RTF (text, fonts, sizes,
' bold/italic/underline/strike, colours, alignment, indents, spacing, named styles, lists and bullets, page and
' section breaks, page set-up, tables, hyperlinks, merge and page fields, pictures, header and footer),
' and as HTML through RtfPipe. Nested "{\rtf1 ...}" documents inside one buffer are read with their own tables.
Namespace SubSystems.TE
    Partial Public Class Tern
        Private Const LF As Char = TDoc.LF

#Region "Writing"
        ''' <summary>RTF of the characters [rangeStart, rangeEnd) of doc. whole adds the style sheet, page set-up, header and
        ''' footer; view writes only what the on-screen RichTextBox shows, text unchanged.</summary>
        Friend Function WriteRtf(ByVal doc As TDoc, ByVal rangeStart As Integer, ByVal rangeEnd As Integer, ByVal whole As Boolean, ByVal view As Boolean) As String
            Dim fonts As New List(Of String)
            Dim colors As New List(Of Integer)
            Dim body As New StringBuilder
            WriteParas(body, doc, rangeStart, rangeEnd, whole, view, fonts, colors)
            Dim extra As New StringBuilder
            If whole AndAlso Not view Then
                extra.Append("{\stylesheet")
                For i As Integer = 0 To _styles.Count - 1
                    extra.Append("{\s" & i & ParaProps(_styles(i).Format, False, fonts) & CharProps(_styles(i).Format, False, fonts, colors) & " " & Esc(_styles(i).Name) & ";}")
                Next
                extra.Append("}")
                Dim firstFormat As Fmt = _formats(doc.Formats(doc.MarkAt(0)))
                extra.Append(If(firstFormat.Landscape, "\landscape\paperw15840\paperh12240", "\paperw12240\paperh15840"))
                extra.Append("\margl" & firstFormat.MarL & "\margr" & firstFormat.MarR & "\margt" & firstFormat.MarT & "\margb" & firstFormat.MarB & "\sectd" & SectProps(firstFormat))
                If _pageBack <> Color.Empty Then extra.Append("{\*\background{\shp{\*\shpinst{\sp{\sn fillColor}{\sv " & (_pageBack.R + _pageBack.G * 256 + _pageBack.B * 65536) & "}}}}}")
                For Each band As TDoc In {_header, _footer}
                    If band.Text.Length > 1 Then
                        extra.Append(If(band Is _header, "{\header ", "{\footer "))
                        WriteParas(extra, band, 0, band.Text.Length, False, False, fonts, colors)
                        extra.Append("}")
                    End If
                Next
            End If
            Dim rtf As New StringBuilder("{\rtf1\ansi\ansicpg1252\deff0{\fonttbl")
            For i As Integer = 0 To fonts.Count - 1
                rtf.Append("{\f" & i & "\fnil " & fonts(i) & ";}")
            Next
            rtf.Append("}{\colortbl;")
            For Each argb As Integer In colors
                Dim tableColor As Color = Color.FromArgb(argb)
                rtf.Append("\red" & tableColor.R & "\green" & tableColor.G & "\blue" & tableColor.B & ";")
            Next
            rtf.Append("}").Append(extra).Append(vbCrLf).Append(body).Append("}")
            Return rtf.ToString()
        End Function

        Private Sub WriteParas(ByVal output As StringBuilder, ByVal doc As TDoc, ByVal rangeStart As Integer, ByVal rangeEnd As Integer, ByVal whole As Boolean, ByVal view As Boolean, ByVal fonts As List(Of String), ByVal colors As List(Of Integer))
            If rangeEnd <= rangeStart Then Return
            Dim numbers As Dictionary(Of Integer, String) = If(view, Nothing, ListNumbers(doc))
            Dim lastRow As String = ""
            For line As Integer = doc.LineOf(rangeStart) To doc.LineOf(rangeEnd - 1)
                Dim lineStart As Integer = doc.Starts(line)
                Dim mark As Integer = doc.MarkAt(line)
                Dim markFormat As Fmt = _formats(doc.Formats(mark))
                If Not view Then
                    If whole AndAlso markFormat.SectBreak AndAlso line > 0 Then output.Append("\sect\sectd" & SectProps(markFormat))
                    Dim rowKey As String = If(markFormat.Table <> 0, markFormat.Table & "." & markFormat.Row, "")
                    If rowKey <> "" AndAlso rowKey <> lastRow Then output.Append(RowDef(doc, line))
                    lastRow = rowKey
                End If
                output.Append("\pard" & ParaProps(markFormat, view, fonts))
                If Not view AndAlso numbers.ContainsKey(line) Then output.Append("{\listtext " & Esc(numbers(line)) & "\tab}")
                WriteRuns(output, doc, Math.Max(lineStart, rangeStart), Math.Min(mark, rangeEnd), view, fonts, colors)
                If mark >= rangeEnd OrElse (view AndAlso mark = doc.Text.Length - 1) Then Continue For
                If view OrElse markFormat.Table = 0 Then
                    output.Append(If(view AndAlso _marks, "\u182?", "") & "\par" & vbCrLf)
                Else
                    Dim nextFormat As Fmt = If(line + 1 < doc.Lines, _formats(doc.Formats(doc.MarkAt(line + 1))), Nothing)
                    If nextFormat IsNot Nothing AndAlso nextFormat.Table = markFormat.Table AndAlso nextFormat.Row = markFormat.Row AndAlso nextFormat.Col = markFormat.Col Then
                        output.Append("\par" & vbCrLf)
                    Else
                        output.Append("\cell" & If(nextFormat Is Nothing OrElse nextFormat.Table <> markFormat.Table OrElse nextFormat.Row <> markFormat.Row, "\row", "") & vbCrLf)
                    End If
                End If
            Next
        End Sub

        ''' <summary>Row definition for the table row that starts at line: one \cellx per cell.</summary>
        Private Function RowDef(ByVal doc As TDoc, ByVal line As Integer) As String
            Dim rowFormat As Fmt = _formats(doc.Formats(doc.MarkAt(line)))
            Dim cells As New List(Of Fmt)
            For cellLine As Integer = line To doc.Lines - 1
                Dim cellFormat As Fmt = _formats(doc.Formats(doc.MarkAt(cellLine)))
                If cellFormat.Table <> rowFormat.Table OrElse cellFormat.Row <> rowFormat.Row Then Exit For
                If cells.Count = 0 OrElse cells(cells.Count - 1).Col <> cellFormat.Col Then cells.Add(cellFormat)
            Next
            Dim definition As New StringBuilder("\trowd\trgaph108\trleft0")
            Dim cellRight As Integer = 0
            Dim defaultWidth As Integer = Math.Max(600, (12240 - rowFormat.MarL - rowFormat.MarR) \ Math.Max(1, cells.Count))
            For Each cell As Fmt In cells
                If cell.Border > 0 Then
                    For Each side As String In {"t", "l", "b", "r"}
                        definition.Append("\clbrdr" & side & "\brdrs\brdrw" & Math.Min(75, cell.Border * 2))
                    Next
                End If
                cellRight += If(cell.CellWidth > 0, cell.CellWidth, defaultWidth)
                definition.Append("\cellx" & cellRight)
            Next
            Return definition.ToString()
        End Function

        Private Sub WriteRuns(ByVal output As StringBuilder, ByVal doc As TDoc, ByVal rangeStart As Integer, ByVal rangeEnd As Integer, ByVal view As Boolean, ByVal fonts As List(Of String), ByVal colors As List(Of Integer), Optional ByVal inField As Boolean = False)
            Dim position As Integer = rangeStart
            While position < rangeEnd
                Dim format As Fmt = _formats(doc.Formats(position))
                If Not view AndAlso Not inField AndAlso (format.Link IsNot Nothing OrElse format.Field IsNot Nothing) Then
                    Dim fieldEnd As Integer = position + 1
                    While fieldEnd < rangeEnd AndAlso _formats(doc.Formats(fieldEnd)).Link = format.Link AndAlso _formats(doc.Formats(fieldEnd)).Field = format.Field
                        fieldEnd += 1
                    End While
                    output.Append("{\field{\*\fldinst " & If(format.Link IsNot Nothing, "HYPERLINK """ & Esc(format.Link) & """", Esc(format.Field)) & "}{\fldrslt ")
                    WriteRuns(output, doc, position, fieldEnd, False, fonts, colors, True)
                    output.Append("}}")
                    position = fieldEnd
                    Continue While
                End If
                Dim runEnd As Integer = position + 1
                While runEnd < rangeEnd AndAlso (doc.Formats(runEnd) = doc.Formats(position) OrElse _formats(doc.Formats(runEnd)).CharKey() = format.CharKey())
                    runEnd += 1
                End While
                output.Append("{" & CharProps(format, view, fonts, colors) & " ")
                For i As Integer = position To runEnd - 1
                    Dim character As Char = doc.Text(i)
                    Dim pictureNumber As Integer = _formats(doc.Formats(i)).Pict
                    If pictureNumber > 0 AndAlso pictureNumber <= _pictures.Count AndAlso Not view Then
                        Dim picture As Pic = _pictures(pictureNumber - 1)
                        output.Append("{\pict\" & If(picture.Kind = "jpeg", "jpegblip", If(picture.Kind = "emf", "emfblip", If(picture.Kind = "wmf", "wmetafile8", "pngblip"))))
                        output.Append("\picwgoal" & picture.Width & "\pichgoal" & picture.Height & vbCrLf)
                        For Each dataByte As Byte In picture.Data
                            output.Append(dataByte.ToString("x2"))
                        Next
                        output.Append("}")
                    Else
                        output.Append(Esc(character))
                    End If
                Next
                output.Append("}")
                position = runEnd
            End While
        End Sub

        Private Function CharProps(ByVal format As Fmt, ByVal view As Boolean, ByVal fonts As List(Of String), ByVal colors As List(Of Integer)) As String
            Dim fontIndex As Integer = fonts.IndexOf(format.Font)
            If fontIndex < 0 Then
                fonts.Add(format.Font)
                fontIndex = fonts.Count - 1
            End If
            Dim props As String = "\f" & fontIndex & "\fs" & CInt(format.Size * 2)
            If (format.Bits And 2) <> 0 Then props &= "\b"
            If (format.Bits And 4) <> 0 Then props &= "\i"
            If (format.Bits And 1) <> 0 Then props &= "\ul"
            If (format.Bits And 8) <> 0 Then props &= "\strike"
            If (format.Bits And 512) <> 0 AndAlso Not view Then props &= "\protect"
            If (format.Bits And 256) <> 0 AndAlso Not view Then props &= "\tegrey"
            Dim fore As Color = If(format.Fore.IsEmpty AndAlso (format.Bits And 256) <> 0, Color.Gray, format.Fore)
            If Not fore.IsEmpty Then props &= "\cf" & ColorNo(fore, colors)
            If Not format.Back.IsEmpty AndAlso Not view Then props &= "\highlight" & ColorNo(format.Back, colors)
            Return props
        End Function

        Private Shared Function ColorNo(ByVal color As Color, ByVal colors As List(Of Integer)) As Integer
            Dim index As Integer = colors.IndexOf(color.ToArgb())
            If index < 0 Then
                colors.Add(color.ToArgb())
                index = colors.Count - 1
            End If
            Return index + 1
        End Function

        Private Shared Function ParaProps(ByVal format As Fmt, ByVal view As Boolean, ByVal fonts As List(Of String)) As String
            Dim props As String = If(view OrElse format.Style = 0, "", "\s" & format.Style)
            ' The view's RichTextBox has no justified alignment (Mono reads \qj as centred): on screen it is left aligned.
            props &= {"", "\qc", "\qr", If(view, "", "\qj")}(Math.Max(0, Math.Min(format.Align, 3)))
            If view Then Return props
            If format.LeftInd <> 0 Then props &= "\li" & format.LeftInd
            If format.RightInd <> 0 Then props &= "\ri" & format.RightInd
            If format.FirstInd <> 0 Then props &= "\fi" & format.FirstInd
            If format.SpBefore <> 0 Then props &= "\sb" & format.SpBefore
            If format.SpAfter <> 0 Then props &= "\sa" & format.SpAfter
            If format.LineSp <> 0 Then props &= "\sl" & format.LineSp & "\slmult0"
            If format.List > 0 Then props &= "\ls" & format.List & "\ilvl" & format.Level
            If format.Bullet = 1 Then props &= "{\*\pn\pnlvlblt{\pntxtb\'b7}}"
            If format.Bullet = 2 Then props &= "{\*\pn\pnlvlbody\pndec\pnstart1{\pntxta .}}"
            If format.PageBreak Then props &= "\pagebb"
            If format.Table <> 0 Then props &= "\intbl"
            Return props
        End Function

        Private Shared Function SectProps(ByVal format As Fmt) As String
            Return If(format.Landscape, "\lndscpsxn\pgwsxn15840\pghsxn12240", "\pgwsxn12240\pghsxn15840") &
                "\marglsxn" & format.MarL & "\margrsxn" & format.MarR & "\margtsxn" & format.MarT & "\margbsxn" & format.MarB
        End Function

        Private Shared Function Esc(ByVal text As String) As String
            Dim escaped As New StringBuilder
            For Each character As Char In text
                Select Case character
                    Case "\"c, "{"c, "}"c
                        escaped.Append("\" & character)
                    Case vbTab(0)
                        escaped.Append("\tab ")
                    Case LF
                        escaped.Append("\line ")
                    Case Else
                        If AscW(character) > 127 OrElse AscW(character) < 32 Then
                            escaped.Append("\u" & CShort(If(AscW(character) > 32767, AscW(character) - 65536, AscW(character))) & "?")
                        Else
                            escaped.Append(character)
                        End If
                End Select
            Next
            Return escaped.ToString()
        End Function

        ''' <summary>The number or bullet text of each listed paragraph, by line.</summary>
        Friend Function ListNumbers(ByVal doc As TDoc) As Dictionary(Of Integer, String)
            Dim numbers As New Dictionary(Of Integer, String)
            Dim counts As New Dictionary(Of Integer, Integer())
            Dim numberedRun As Integer = 0
            For line As Integer = 0 To doc.Lines - 1
                Dim format As Fmt = _formats(doc.Formats(doc.MarkAt(line)))
                If format.List > 0 Then
                    ' The paragraphs of every override of one list number on together.
                    Dim list As Integer = If(format.List <= _listOverrides.Count, _listOverrides(format.List - 1), -format.List)
                    If Not counts.ContainsKey(list) Then counts(list) = New Integer(8) {}
                    Dim levelCounts As Integer() = counts(list)
                    Dim level As Integer = Math.Max(0, Math.Min(8, format.Level))
                    levelCounts(level) += 1
                    For k As Integer = level + 1 To 8
                        levelCounts(k) = 0
                    Next
                    Dim text As String = ListTemplate(format.List, level)
                    For k As Integer = 1 To 9
                        text = text.Replace("~" & k & "~", Math.Max(1, levelCounts(k - 1)).ToString())
                    Next
                    numbers(line) = text
                    numberedRun = 0
                ElseIf format.Bullet = 1 Then
                    numbers(line) = ChrW(8226)
                ElseIf format.Bullet = 2 Then
                    numberedRun += 1
                    numbers(line) = numberedRun & "."
                Else
                    numberedRun = 0
                End If
            Next
            Return numbers
        End Function

        Private Function ListTemplate(ByVal overrideId As Integer, ByVal level As Integer) As String
            If overrideId <= _listOverrides.Count Then
                Dim listId As Integer = _listOverrides(overrideId - 1)
                If listId > 0 AndAlso listId <= _lists.Count AndAlso Not String.IsNullOrEmpty(_lists(listId - 1)(level)) Then Return _lists(listId - 1)(level)
            End If
            Dim template As String = "~1~"
            For k As Integer = 2 To level + 1
                template &= ".~" & k & "~"
            Next
            Return template
        End Function

        Private Function ToHtml() As String
            Return "<html><head><meta charset=""utf-8""></head><body>" & RtfPipe.Rtf.ToHtml(WriteRtf(_body, 0, _body.Text.Length, True, False)) & "</body></html>"
        End Function
#End Region

#Region "Reading"
        Friend Shared Function IsRtf(ByVal text As String) As Boolean
            Return text IsNot Nothing AndAlso text.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal)
        End Function

        ''' <summary>Reads RTF into text and format indexes of this control (styles and pictures join its tables).</summary>
        Private Class Reader
            Friend Class Target
                Public Text As New StringBuilder, Formats As New List(Of Integer), PendPage, PendSect As Boolean
            End Class
            Private Class Tables
                Public Fonts As New Dictionary(Of Integer, String), Colors As New List(Of Color), Styles As New Dictionary(Of Integer, Integer)
                Public DefaultFont As Integer, FontName As New StringBuilder, Red, Green, Blue As Integer, HaveRgb As Boolean
            End Class
            Private Class Field
                Public Instruction As New StringBuilder, Emitted As Boolean
            End Class
            Private Class PicCtx
                Public Hex As New StringBuilder, Kind As String, Width, Height As Integer
            End Class
            Private Class GroupState
                Public Format As New Fmt, Tables As New Tables, Destination As String = "", Output As Target, OpenField As Field, Picture As PicCtx
                Public UnicodeSkip As Integer = 1, InTable, Star As Boolean, FontNo, StyleNo As Integer, StyleText As StringBuilder
                Function Clone() As GroupState
                    Dim copy As GroupState = DirectCast(MemberwiseClone(), GroupState)
                    copy.Format = Format.Clone()
                    Return copy
                End Function
            End Class

            Private ReadOnly _owner As Tern, _rtf As String
            Private _position, _table, _row, _column, _version, _cacheVersion, _cacheFormat As Integer, _inTable, _sawRtf As Boolean, _cacheState As GroupState
            Public Body As New Target, Header, Footer As Target, Last As Fmt

            Sub New(ByVal owner As Tern, ByVal rtf As String)
                _owner = owner
                _rtf = rtf
                Parse()
            End Sub

            Private Sub Parse()
                Dim state As New GroupState With {.Output = Body}
                state.Format.Size = 12
                Dim stack As New Stack(Of GroupState)
                While _position < _rtf.Length
                    Dim character As Char = _rtf(_position)
                    If character = "{"c Then
                        _position += 1
                        stack.Push(state)
                        state = state.Clone()
                        If state.Destination = "stylesheet" Then
                            state.Destination = "style"
                            state.StyleText = New StringBuilder
                            state.Format = New Fmt
                            state.StyleNo = 0
                        End If
                    ElseIf character = "}"c Then
                        _position += 1
                        If stack.Count = 0 Then Exit While
                        Dim parent As GroupState = stack.Pop()
                        EndGroup(state, parent)
                        state = parent
                    ElseIf character = "\"c Then
                        Control(state)
                    Else
                        _position += 1
                        If character <> vbCr(0) AndAlso character <> LF Then Txt(state, character)
                    End If
                End While
                Last = state.Format
            End Sub

            Private Sub EndGroup(ByVal state As GroupState, ByVal parent As GroupState)
                If state.Destination = parent.Destination Then Return
                Select Case state.Destination
                    Case "style"
                        Dim name As String = state.StyleText.ToString().Trim().TrimEnd(";"c).Trim()
                        If name <> "" Then state.Tables.Styles(state.StyleNo) = _owner.StyleFromRtf(name, state.Format)
                    Case "pict"
                        If state.Picture.Kind IsNot Nothing AndAlso state.Picture.Hex.Length > 1 Then
                            Dim hex As String = state.Picture.Hex.ToString()
                            Dim bytes(hex.Length \ 2 - 1) As Byte
                            For k As Integer = 0 To bytes.Length - 1
                                bytes(k) = Convert.ToByte(hex.Substring(k * 2, 2), 16)
                            Next
                            Dim format As Fmt = parent.Format.CharOnly()
                            format.Pict = _owner.AddPic(New Pic With {.Data = bytes, .Kind = state.Picture.Kind, .Width = state.Picture.Width, .Height = state.Picture.Height})
                            Add(parent.Output, ChrW(&HFFFC), _owner.Intern(format))
                        End If
                    Case "field"
                        Dim instruction As String = FieldInst(state.OpenField)
                        If Not state.OpenField.Emitted AndAlso instruction IsNot Nothing AndAlso Not instruction.StartsWith("HYPERLINK") Then
                            Dim format As Fmt = parent.Format.CharOnly()
                            format.Field = instruction
                            For Each character As Char In If(instruction = "PAGE", "#", ChrW(171) & instruction.Substring(instruction.IndexOf(" "c) + 1) & ChrW(187))
                                Add(parent.Output, character, _owner.Intern(format))
                            Next
                        End If
                    Case "header"
                        Header = state.Output
                    Case "footer"
                        Footer = state.Output
                    Case "pn"
                        parent.Format.Bullet = state.Format.Bullet
                End Select
            End Sub

            Private Sub Control(ByVal state As GroupState)
                _position += 1
                If _position >= _rtf.Length Then Return
                Dim character As Char = _rtf(_position)
                If Not Char.IsLetter(character) Then
                    _position += 1
                    Select Case character
                        Case "'"c
                            If _position + 2 <= _rtf.Length AndAlso Uri.IsHexDigit(_rtf(_position)) AndAlso Uri.IsHexDigit(_rtf(_position + 1)) Then
                                Dim code As Byte = Convert.ToByte(_rtf.Substring(_position, 2), 16)
                                _position += 2
                                Txt(state, If(code < 128, ChrW(code), Ansi.GetString(New Byte() {code})(0)))
                            End If
                        Case "\"c, "{"c, "}"c
                            Txt(state, character)
                        Case "~"c
                            Txt(state, ChrW(160))
                        Case "_"c
                            Txt(state, "-"c)
                        Case "*"c
                            state.Star = True
                        Case vbCr(0), LF
                            Word(state, "par", 0, False)
                    End Select
                    Return
                End If
                Dim wordStart As Integer = _position
                While _position < _rtf.Length AndAlso Char.IsLetter(_rtf(_position))
                    _position += 1
                End While
                Dim controlWord As String = _rtf.Substring(wordStart, _position - wordStart)
                Dim negative As Boolean = False
                Dim hasParameter As Boolean = False
                Dim parameter As Long = 0
                If _position < _rtf.Length AndAlso _rtf(_position) = "-"c Then
                    negative = True
                    _position += 1
                End If
                While _position < _rtf.Length AndAlso Char.IsDigit(_rtf(_position))
                    If parameter < 100000000 Then parameter = parameter * 10 + AscW(_rtf(_position)) - 48
                    hasParameter = True
                    _position += 1
                End While
                If _position < _rtf.Length AndAlso _rtf(_position) = " "c Then _position += 1
                Word(state, controlWord, CInt(If(negative, -parameter, parameter)), hasParameter)
            End Sub

            Private Sub Word(ByVal state As GroupState, ByVal controlWord As String, ByVal parameter As Integer, ByVal hasParameter As Boolean)
                If controlWord = "bin" Then
                    _position += Math.Max(0, parameter)
                    Return
                End If
                If state.Destination = "skip" Then Return
                _version += 1
                Dim star As Boolean = state.Star
                Dim isOn As Boolean = Not hasParameter OrElse parameter <> 0
                state.Star = False
                Dim format As Fmt = state.Format
                Select Case controlWord
                    Case "rtf"
                        If _sawRtf Then state.Tables = New Tables
                        _sawRtf = True
                    Case "fonttbl"
                        state.Destination = "fonttbl"
                    Case "colortbl"
                        state.Destination = "colortbl"
                    Case "stylesheet"
                        state.Destination = "stylesheet"
                    Case "pict"
                        state.Destination = "pict"
                        state.Picture = New PicCtx
                    Case "field"
                        state.Destination = "field"
                        state.OpenField = New Field
                    Case "fldinst"
                        state.Destination = "fldinst"
                    Case "fldrslt"
                        state.Destination = ""
                    Case "header", "headerl", "headerr", "headerf", "footer", "footerl", "footerr", "footerf"
                        state.Destination = If(controlWord.StartsWith("h"), "header", "footer")
                        state.Output = New Target
                    Case "pn"
                        state.Destination = "pn"
                    Case "shppict", "shprslt", "result", "fldrslts" ' content kept
                    Case "info", "listtable", "listoverridetable", "listtext", "pntext", "nonshppict", "shpinst", "footnote", "objdata", "themedata",
                         "colorschememapping", "latentstyles", "datastore", "xmlnstbl", "rsidtbl", "generator", "bkmkstart", "bkmkend",
                         "pgdsctbl", "mmathPr", "filetbl", "revtbl", "xe", "tc", "annotation", "atnid", "atnauthor", "falt", "panose", "background"
                        state.Destination = "skip"
                    Case "deff"
                        state.Tables.DefaultFont = parameter
                    Case "par", "line"
                        Par(state, False)
                    Case "cell"
                        Par(state, True)
                    Case "row"
                        _row += 1
                        _column = 0
                    Case "trowd"
                        If Not _inTable Then
                            _table = _owner.NewTableId()
                            _row = 0
                            _column = 0
                            _inTable = True
                        End If
                    Case "page", "sect"
                        If state.Destination <> "" AndAlso state.Destination <> "header" AndAlso state.Destination <> "footer" Then Return
                        If state.Output.Text.Length > 0 AndAlso state.Output.Text(state.Output.Text.Length - 1) <> LF Then Par(state, False)
                        If controlWord = "page" Then
                            state.Output.PendPage = True
                        Else
                            state.Output.PendSect = True
                        End If
                    Case "tab"
                        Txt(state, vbTab(0))
                    Case "emdash"
                        Txt(state, ChrW(8212))
                    Case "endash"
                        Txt(state, ChrW(8211))
                    Case "bullet"
                        Txt(state, ChrW(8226))
                    Case "lquote"
                        Txt(state, ChrW(8216))
                    Case "rquote"
                        Txt(state, ChrW(8217))
                    Case "ldblquote"
                        Txt(state, ChrW(8220))
                    Case "rdblquote"
                        Txt(state, ChrW(8221))
                    Case "u"
                        Txt(state, ChrW(parameter And &HFFFF))
                        For k As Integer = 1 To state.UnicodeSkip ' skip the stand-in characters
                            If _position < _rtf.Length AndAlso _rtf(_position) = "\"c AndAlso _position + 1 < _rtf.Length AndAlso _rtf(_position + 1) = "'"c Then
                                _position += 4
                            ElseIf _position < _rtf.Length AndAlso _rtf(_position) <> "\"c AndAlso _rtf(_position) <> "{"c AndAlso _rtf(_position) <> "}"c Then
                                _position += 1
                            End If
                        Next
                    Case "uc"
                        state.UnicodeSkip = parameter
                    Case "chpgn"
                        Dim pageField As Fmt = format.CharOnly()
                        pageField.Field = "PAGE"
                        Add(state.Output, "#"c, _owner.Intern(pageField))
                    Case "plain"
                        Dim plainFormat As New Fmt With {.Size = 12}
                        plainFormat.TakePara(format)
                        plainFormat.Style = format.Style
                        plainFormat.PageBreak = format.PageBreak
                        plainFormat.Landscape = format.Landscape
                        plainFormat.MarL = format.MarL
                        plainFormat.MarR = format.MarR
                        plainFormat.MarT = format.MarT
                        plainFormat.MarB = format.MarB
                        If state.Tables.Fonts.ContainsKey(state.Tables.DefaultFont) Then plainFormat.Font = state.Tables.Fonts(state.Tables.DefaultFont)
                        state.Format = plainFormat
                    Case "b"
                        SetBit(format, 2, isOn)
                    Case "i"
                        SetBit(format, 4, isOn)
                    Case "ul", "uld", "uldb", "ulw"
                        SetBit(format, 1, isOn)
                    Case "ulnone"
                        SetBit(format, 1, False)
                    Case "strike"
                        SetBit(format, 8, isOn)
                    Case "protect"
                        SetBit(format, 512, isOn)
                    Case "tegrey"
                        SetBit(format, 256, isOn)
                    Case "f"
                        If state.Destination = "fonttbl" Then
                            state.FontNo = parameter
                        ElseIf state.Tables.Fonts.ContainsKey(parameter) Then
                            format.Font = state.Tables.Fonts(parameter)
                        End If
                    Case "fs"
                        If parameter > 0 Then format.Size = parameter / 2.0F
                    Case "cf"
                        format.Fore = ColorOf(state, parameter)
                    Case "cb", "highlight", "chcbpat"
                        format.Back = ColorOf(state, parameter)
                    Case "red"
                        state.Tables.Red = parameter
                        state.Tables.HaveRgb = True
                    Case "green"
                        state.Tables.Green = parameter
                        state.Tables.HaveRgb = True
                    Case "blue"
                        state.Tables.Blue = parameter
                        state.Tables.HaveRgb = True
                    Case "pard"
                        format.TakePara(New Fmt)
                        format.Style = 0
                        format.PageBreak = False
                        state.InTable = False
                    Case "ql"
                        format.Align = 0
                    Case "qc"
                        format.Align = 1
                    Case "qr"
                        format.Align = 2
                    Case "qj"
                        format.Align = 3
                    Case "li"
                        format.LeftInd = parameter
                    Case "ri"
                        format.RightInd = parameter
                    Case "fi"
                        format.FirstInd = parameter
                    Case "sb"
                        format.SpBefore = parameter
                    Case "sa"
                        format.SpAfter = parameter
                    Case "sl"
                        format.LineSp = parameter
                    Case "s"
                        If state.Destination = "style" Then
                            state.StyleNo = parameter
                        ElseIf state.Tables.Styles.ContainsKey(parameter) Then
                            format.Style = state.Tables.Styles(parameter)
                        End If
                    Case "ls"
                        format.List = parameter
                    Case "ilvl"
                        format.Level = parameter
                    Case "pnlvlblt"
                        format.Bullet = 1
                    Case "pnlvlbody"
                        format.Bullet = 2
                    Case "pagebb"
                        format.PageBreak = True
                    Case "intbl"
                        state.InTable = True
                    Case "sectd"
                        format.Landscape = False
                    Case "lndscpsxn", "landscape"
                        format.Landscape = True
                    Case "margl", "marglsxn"
                        format.MarL = parameter
                    Case "margr", "margrsxn"
                        format.MarR = parameter
                    Case "margt", "margtsxn"
                        format.MarT = parameter
                    Case "margb", "margbsxn"
                        format.MarB = parameter
                    Case "pngblip"
                        If state.Picture IsNot Nothing Then state.Picture.Kind = "png"
                    Case "jpegblip"
                        If state.Picture IsNot Nothing Then state.Picture.Kind = "jpeg"
                    Case "emfblip"
                        If state.Picture IsNot Nothing Then state.Picture.Kind = "emf"
                    Case "wmetafile"
                        If state.Picture IsNot Nothing Then state.Picture.Kind = "wmf"
                    Case "picwgoal"
                        If state.Picture IsNot Nothing Then state.Picture.Width = parameter
                    Case "pichgoal"
                        If state.Picture IsNot Nothing Then state.Picture.Height = parameter
                    Case Else
                        If star Then state.Destination = "skip"
                End Select
            End Sub

            Private Shared Sub SetBit(ByVal format As Fmt, ByVal bit As Integer, ByVal isOn As Boolean)
                format.Bits = If(isOn, format.Bits Or bit, format.Bits And Not bit)
            End Sub

            Private Shared Function ColorOf(ByVal state As GroupState, ByVal number As Integer) As Color
                Return If(number > 0 AndAlso number < state.Tables.Colors.Count, state.Tables.Colors(number), Color.Empty)
            End Function

            Private Sub Txt(ByVal state As GroupState, ByVal character As Char)
                Select Case state.Destination
                    Case "", "header", "footer"
                        If state Is _cacheState AndAlso _version = _cacheVersion Then
                            Add(state.Output, character, _cacheFormat)
                            Return
                        End If
                        Dim format As Fmt = state.Format.CharOnly()
                        If state.OpenField IsNot Nothing Then
                            Dim instruction As String = FieldInst(state.OpenField)
                            If instruction IsNot Nothing AndAlso instruction.StartsWith("HYPERLINK") Then
                                format.Link = instruction.Substring(9).Trim().Trim(""""c)
                            Else
                                format.Field = instruction
                            End If
                            state.OpenField.Emitted = True
                        End If
                        _cacheState = state
                        _cacheVersion = _version
                        _cacheFormat = _owner.Intern(format)
                        Add(state.Output, character, _cacheFormat)
                    Case "fonttbl"
                        If character = ";"c Then
                            state.Tables.Fonts(state.FontNo) = state.Tables.FontName.ToString().Trim()
                            state.Tables.FontName.Clear()
                        Else
                            state.Tables.FontName.Append(character)
                        End If
                    Case "colortbl"
                        If character = ";"c Then
                            state.Tables.Colors.Add(If(state.Tables.HaveRgb, Color.FromArgb(state.Tables.Red, state.Tables.Green, state.Tables.Blue), Color.Empty))
                            state.Tables.HaveRgb = False
                            state.Tables.Red = 0
                            state.Tables.Green = 0
                            state.Tables.Blue = 0
                        End If
                    Case "style"
                        state.StyleText.Append(character)
                    Case "fldinst"
                        state.OpenField.Instruction.Append(character)
                    Case "pict"
                        If Uri.IsHexDigit(character) Then state.Picture.Hex.Append(character)
                End Select
            End Sub

            ''' <summary>The field instruction as kept in a format: HYPERLINK "x", MERGEFIELD name, PAGE, or the
            ''' program's own name; Nothing for fields whose result is plain text (TOC, REF...).</summary>
            Private Shared Function FieldInst(ByVal openField As Field) As String
                Dim instruction As String = openField.Instruction.ToString().Trim()
                Dim keyword As String = instruction.Split(" "c)(0).ToUpperInvariant()
                Select Case keyword
                    Case "HYPERLINK"
                        Return instruction
                    Case "MERGEFIELD"
                        Return "MERGEFIELD " & instruction.Substring(10).Trim().Split(" "c)(0).Trim(""""c)
                    Case "PAGE"
                        Return "PAGE"
                    Case "", "TOC", "REF", "PAGEREF", "SEQ", "DATE", "TIME", "NUMPAGES", "INCLUDEPICTURE", "SYMBOL", "FORMTEXT", "EQ"
                        Return Nothing
                    Case Else
                        Return instruction
                End Select
            End Function

            Private Sub Par(ByVal state As GroupState, ByVal cell As Boolean)
                If state.Destination <> "" AndAlso state.Destination <> "header" AndAlso state.Destination <> "footer" Then Return
                Dim markFormat As Fmt = state.Format.Clone()
                Dim output As Target = state.Output
                markFormat.Link = Nothing
                markFormat.Field = Nothing
                markFormat.Pict = 0
                If output.PendPage Then
                    markFormat.PageBreak = True
                    output.PendPage = False
                End If
                If output.PendSect Then
                    markFormat.SectBreak = True
                    output.PendSect = False
                End If
                If state.InTable OrElse cell Then
                    If Not _inTable Then
                        _table = _owner.NewTableId()
                        _row = 0
                        _column = 0
                        _inTable = True
                    End If
                    markFormat.Table = _table
                    markFormat.Row = _row
                    markFormat.Col = _column
                Else
                    _inTable = False
                End If
                Add(output, LF, _owner.Intern(markFormat))
                If cell Then _column += 1
            End Sub

            Private Shared Sub Add(ByVal output As Target, ByVal character As Char, ByVal formatIndex As Integer)
                output.Text.Append(character)
                output.Formats.Add(formatIndex)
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
