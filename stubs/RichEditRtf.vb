' Stand-in for the RTF import and export of DevExpress XtraRichEdit: a plain RTF reader (RtfReader.Parse into
' RtfContent: sections, paragraphs, runs, lists, tables, fields, bookmarks, pictures, headers and footers) and a
' writer (RtfWriter.Write: paragraphs with bold, italic, underline, font, size, colours and pictures).
' Text is read in the ANSI codepage 1252 (\'xx) and Unicode (\uN with \ucN); written the same way.
' Joined to the document model (RichEditModel.vb) by its partial methods Document.ReadRtf and SubDocument.WriteRtf.
Imports DevExpress.XtraRichEdit.Internal

Namespace DevExpress.XtraRichEdit.Internal
    Friend Enum RtfRunKind
        Text
        Picture
        BookmarkStart
        BookmarkEnd
        FieldStart
        FieldSeparator
        FieldEnd
    End Enum

    Friend Class RtfCharProps
        Public Bold, Italic, Underline As Boolean
        Public FontName As String
        Public Size As Single = 12
        Public ForeColor As Color = Color.Empty
        Public BackColor As Color = Color.Empty
        Public StyleName As String
        Public Function Clone() As RtfCharProps
            Return DirectCast(MemberwiseClone(), RtfCharProps)
        End Function
    End Class

    Friend Class RtfRun
        Public Kind As RtfRunKind = RtfRunKind.Text
        Public Text As String = ""             ' text; bookmark name for bookmark runs
        Public Props As RtfCharProps
        Public IsFieldCode As Boolean
        Public Picture As Byte()                ' PNG, JPEG, EMF or WMF bytes
        Public PicWidth, PicHeight As Integer   ' twips
    End Class

    Friend Class RtfParagraph
        Public Runs As New List(Of RtfRun)
        Public StyleName As String
        Public ListId As Integer                ' \ls (0 = none)
        Public ListLevel As Integer             ' \ilvl
        Public InTable, CellEnd, RowEnd, PageBreakBefore As Boolean
        Public RowCells As Integer              ' written only: the number of cells of the row this paragraph starts
    End Class

    Friend Class RtfListLevel
        Public Format As Integer                ' \levelnfc: 0 decimal, 1 upper roman, 2 lower roman, 3 upper letter, 4 lower letter, 23 bullet, 255 none
        Public Start As Integer = 1
        Public LevelText As String = ""         ' the number's pattern, "%1.%2." for levels 1 and 2
        Public Follow As Integer                ' \levelfollow: 0 tab, 1 space, 2 nothing
        Public Legal As Boolean
    End Class

    Friend Class RtfList
        Public Id As Integer
        Public Levels As New List(Of RtfListLevel)
    End Class

    Friend Class RtfSection
        Public Paragraphs As New List(Of RtfParagraph)
        Public Header As New List(Of RtfParagraph)
        Public Footer As New List(Of RtfParagraph)
        Public PageWidth As Integer = 11906, PageHeight As Integer = 16838 ' twips, A4
        Public BreakType As String              ' "continuous" (\sbknone), Nothing = a new page
    End Class

    Friend Class RtfStyle
        Public Name As String
        Public IsCharacter As Boolean
        Public ListId, ListLevel As Integer
    End Class

    Friend Class RtfContent
        Public Sections As New List(Of RtfSection)
        Public Lists As New Dictionary(Of Integer, RtfList)        ' by \listid
        Public ListOverrides As New Dictionary(Of Integer, Integer)    ' \ls -> \listid
        Public Styles As New Dictionary(Of Integer, RtfStyle)      ' by \s or \cs number (char styles + 10000)
        Public DefaultFont As String
    End Class

    Friend Class RtfReader
        Private Enum Dest
            Body
            Skip
            FontTable
            ColorTable
            StyleSheet
            ListTable
            ListOverride
            LevelText
            FieldInst
            Picture
            BookmarkStart
            BookmarkEnd
            Header
            Footer
        End Enum

        Private Class State
            Public D As Dest = Dest.Body
            Public C As New RtfCharProps
            Public Uc As Integer = 1
            Public FontIdx As Integer = -1
            Public Function Clone() As State
                Dim s = DirectCast(MemberwiseClone(), State)
                s.C = C.Clone()
                Return s
            End Function
        End Class

        Private ReadOnly src As String
        Private p As Integer
        Private st As New State
        Private ReadOnly stack As New Stack(Of State)
        Private ReadOnly result As New RtfContent
        Private ReadOnly fonts As New Dictionary(Of Integer, String)
        Private ReadOnly colors As New List(Of Color)
        Private defaultFont As Integer = 0
        ' Paragraph properties (\pard resets them)
        Private parStyle As Integer, parLs As Integer, parIlvl As Integer, parInTable, parPageBreakBefore As Boolean
        Private section As RtfSection
        Private target As List(Of RtfParagraph)     ' where paragraphs go: the body or a header / footer
        Private para As New RtfParagraph
        Private ReadOnly text As New StringBuilder
        Private destText As New StringBuilder        ' text collected by table-like destinations
        Private fieldDepth As New Stack(Of Integer)  ' group depth of each open \field
        Private picProps As RtfRun, picScale As Integer() = {100, 100}
        Private curList As RtfList, curLevel As RtfListLevel, curStyle As RtfStyle, curOverride As Integer() = {0, 0}
        Private rgb(2) As Integer, colorSet As Boolean
        Private savedTarget As List(Of RtfParagraph), savedPara As RtfParagraph

        Private Sub New(rtf As String)
            src = rtf
            section = New RtfSection
            result.Sections.Add(section)
            target = section.Paragraphs
        End Sub

        ' The RTF text as read from a file (RTF is 7-bit: other characters come as \'xx and \uN escapes).
        Friend Shared Function Parse(rtf As String) As RtfContent
            Dim r As New RtfReader(rtf)
            r.Run()
            Return r.result
        End Function

        Private Sub Run()
            While p < src.Length
                Dim c As Char = src(p)
                Select Case c
                    Case "{"c
                        FlushText()
                        stack.Push(st) : st = st.Clone() : p += 1 : pendingSkip = 0
                        If st.D = Dest.Picture Then st.D = Dest.Skip
                    Case "}"c
                        FlushText()
                        EndGroup() : pendingSkip = 0
                        If stack.Count = 0 Then Exit While
                        st = stack.Pop() : p += 1
                        If fieldDepth.Count > 0 AndAlso fieldDepth.Peek() = stack.Count Then
                            fieldDepth.Pop() : AddRun(RtfRunKind.FieldEnd, "")
                        End If
                    Case "\"c
                        ReadControl()
                    Case vbCr, vbLf
                        p += 1
                    Case Else
                        AddChar(c) : p += 1
                End Select
            End While
            FlushText()
            If para.Runs.Count > 0 Then EndParagraph()
            result.DefaultFont = FontOf(defaultFont)
            ' A document always ends with a paragraph.
            If result.Sections.Last.Paragraphs.Count = 0 AndAlso result.Sections.Count = 1 Then result.Sections.Last.Paragraphs.Add(New RtfParagraph)
            If result.Sections.Count > 1 AndAlso result.Sections.Last.Paragraphs.Count = 0 Then result.Sections.RemoveAt(result.Sections.Count - 1)
        End Sub

        Private pendingSkip As Integer, pendingStar As Boolean

        Private Sub AddChar(c As Char)
            If pendingSkip > 0 Then pendingSkip -= 1 : Return
            If c = ";"c Then
                ' a ';' closes an entry of the font, colour and style tables
                Dim t As String = destText.ToString().Trim()
                Select Case st.D
                    Case Dest.ColorTable
                        colors.Add(If(colorSet, Drawing.Color.FromArgb(rgb(0), rgb(1), rgb(2)), Drawing.Color.Empty))
                        colorSet = False : rgb = {0, 0, 0}
                        Return
                    Case Dest.FontTable
                        If st.FontIdx >= 0 Then fonts(st.FontIdx) = t
                        destText.Clear() : Return
                    Case Dest.StyleSheet
                        If curStyle Is Nothing AndAlso Not result.Styles.ContainsKey(0) Then curStyle = New RtfStyle : result.Styles(0) = curStyle
                        If curStyle IsNot Nothing Then curStyle.Name = t
                        curStyle = Nothing : destText.Clear() : Return
                End Select
            End If
            Select Case st.D
                Case Dest.Body, Dest.Header, Dest.Footer, Dest.FieldInst
                    text.Append(c)
                Case Dest.Skip
                Case Else
                    destText.Append(c)
            End Select
        End Sub

        Private Sub ReadControl()
            p += 1
            If p >= src.Length Then Return
            Dim c As Char = src(p)
            If Not Char.IsLetter(c) Then
                p += 1
                Select Case c
                    Case "'"c
                        Dim b As Integer
                        If p + 2 <= src.Length AndAlso Integer.TryParse(src.Substring(p, 2), Globalization.NumberStyles.HexNumber, Nothing, b) Then
                            p += 2 : AddChar(RichEditPdfExport.Cp1252ToChar(b))
                        End If
                    Case "~"c : AddChar(ChrW(160))
                    Case "_"c : AddChar("-"c)
                    Case "-"c
                    Case "*"c
                        pendingStar = True
                    Case vbCr, vbLf
                        If st.D = Dest.Body OrElse st.D = Dest.Header OrElse st.D = Dest.Footer Then EndParagraph()
                    Case Else
                        AddChar(c)
                End Select
                Return
            End If
            Dim s As Integer = p
            While p < src.Length AndAlso Char.IsLetter(src(p))
                p += 1
            End While
            Dim word As String = src.Substring(s, p - s)
            Dim hasArg As Boolean = False, arg As Integer = 0
            s = p
            If p < src.Length AndAlso (src(p) = "-"c OrElse Char.IsDigit(src(p))) Then
                p += 1
                While p < src.Length AndAlso Char.IsDigit(src(p))
                    p += 1
                End While
                hasArg = Integer.TryParse(src.Substring(s, p - s), arg)
            End If
            If p < src.Length AndAlso src(p) = " "c Then p += 1
            Control(word, hasArg, arg)
        End Sub

        Private Sub Control(word As String, hasArg As Boolean, arg As Integer)
            Dim onOff As Boolean = Not hasArg OrElse arg <> 0
            Dim star As Boolean = pendingStar
            pendingStar = False
            If st.D = Dest.Skip Then Return
            ' Destinations
            Select Case word
                Case "fonttbl" : st.D = Dest.FontTable : Return
                Case "colortbl" : st.D = Dest.ColorTable : colorSet = False : Return
                Case "stylesheet" : st.D = Dest.StyleSheet : Return
                Case "listtable" : st.D = Dest.ListTable : Return
                Case "listoverridetable" : st.D = Dest.ListOverride : Return
                Case "info", "generator", "listtext", "pntext", "pn", "footnote", "nonshppict", "xmlnstbl", "themedata", "colorschememapping",
                     "latentstyles", "datastore", "rsidtbl", "mmathPr", "annotation", "atnid", "atnauthor", "shpinst", "shprslt", "filetbl",
                     "revtbl", "pgdsctbl", "userprops", "docvar", "template", "objdata", "listname", "panose", "falt", "fname"
                    st.D = Dest.Skip : Return
                Case "header", "headerr", "headerl", "headerf", "footer", "footerr", "footerl", "footerf"
                    FlushText()
                    savedTarget = target : savedPara = para
                    Dim isHeader As Boolean = word.StartsWith("header")
                    Dim lst = If(isHeader, section.Header, section.Footer)
                    ' First-page and left-page headers and footers go into a list that is never
                    ' stored, so this stub drops them, unlike DevExpress, which imports them as
                    ' first-page and even-page headers and footers.
                    If word = "headerl" OrElse word = "headerf" OrElse word = "footerl" OrElse word = "footerf" Then lst = New List(Of RtfParagraph)
                    target = lst : para = New RtfParagraph
                    st.D = If(isHeader, Dest.Header, Dest.Footer) : Return
                Case "fldinst"
                    If fieldDepth.Count > 0 Then AddRun(RtfRunKind.FieldStart, "")
                    st.D = If(fieldDepth.Count > 0, Dest.FieldInst, Dest.Skip)
                    Return
                Case "fldrslt"
                    If fieldDepth.Count > 0 Then AddRun(RtfRunKind.FieldSeparator, "")
                    Return
                Case "field"
                    fieldDepth.Push(stack.Count - 1) : Return
                Case "pict"
                    st.D = Dest.Picture : destText.Clear()
                    picProps = New RtfRun With {.Kind = RtfRunKind.Picture, .Props = st.C.Clone()} : picScale = {100, 100}
                    Return
                Case "bkmkstart" : st.D = Dest.BookmarkStart : destText.Clear() : Return
                Case "bkmkend" : st.D = Dest.BookmarkEnd : destText.Clear() : Return
                Case "leveltext"
                    If st.D = Dest.ListTable Then st.D = Dest.LevelText : destText.Clear()
                    Return
                Case "shppict"
                    Return
            End Select
            ' an unknown destination marked \* is skipped
            If star AndAlso (st.D = Dest.Body OrElse st.D = Dest.Header OrElse st.D = Dest.Footer) Then st.D = Dest.Skip : Return
            Select Case st.D
                Case Dest.FontTable
                    If word = "f" Then st.FontIdx = arg : destText.Clear()
                    If word = "deff" Then defaultFont = arg
                    Return
                Case Dest.ColorTable
                    Select Case word
                        Case "red" : rgb(0) = arg : colorSet = True
                        Case "green" : rgb(1) = arg : colorSet = True
                        Case "blue" : rgb(2) = arg : colorSet = True
                    End Select
                    Return
                Case Dest.StyleSheet
                    Select Case word
                        Case "s", "cs", "ds", "ts"
                            curStyle = New RtfStyle With {.IsCharacter = word = "cs"}
                            If word = "s" OrElse word = "cs" Then result.Styles(If(word = "cs", 10000, 0) + arg) = curStyle
                            destText.Clear()
                        Case "ls" : If curStyle IsNot Nothing Then curStyle.ListId = arg
                        Case "ilvl" : If curStyle IsNot Nothing Then curStyle.ListLevel = arg
                    End Select
                    Return
                Case Dest.ListTable, Dest.LevelText
                    Select Case word
                        Case "list" : curList = New RtfList
                        Case "listid"
                            If curList IsNot Nothing Then curList.Id = arg : result.Lists(arg) = curList
                        Case "listlevel"
                            curLevel = New RtfListLevel : curList?.Levels.Add(curLevel)
                        Case "levelnfc", "levelnfcn" : If curLevel IsNot Nothing Then curLevel.Format = arg
                        Case "levelstartat" : If curLevel IsNot Nothing Then curLevel.Start = arg
                        Case "levelfollow" : If curLevel IsNot Nothing Then curLevel.Follow = arg
                        Case "levellegal" : If curLevel IsNot Nothing Then curLevel.Legal = onOff
                        Case "u" : If st.D = Dest.LevelText Then destText.Append(ChrW(If(arg < 0, arg + 65536, arg))) : pendingSkip = st.Uc
                    End Select
                    Return
                Case Dest.ListOverride
                    Select Case word
                        Case "listoverride" : curOverride = {0, 0}
                        Case "listid" : curOverride(0) = arg
                        Case "ls" : curOverride(1) = arg : result.ListOverrides(arg) = curOverride(0)
                    End Select
                    Return
                Case Dest.Picture
                    Select Case word
                        Case "pngblip", "jpegblip", "emfblip", "wmetafile" : picProps.Text = word
                        Case "picwgoal" : picProps.PicWidth = arg
                        Case "pichgoal" : picProps.PicHeight = arg
                        Case "picscalex" : picScale(0) = arg
                        Case "picscaley" : picScale(1) = arg
                    End Select
                    Return
                Case Dest.BookmarkStart, Dest.BookmarkEnd
                    Return
            End Select
            ' Body, header, footer, field code
            Select Case word
                Case "par"
                    EndParagraph()
                Case "sect"
                    ' "\par\sect" ends the section with the paragraph just ended (as LibreOffice writes it)
                    FlushText()
                    If para.Runs.Count > 0 OrElse target.Count = 0 Then EndParagraph()
                    If target Is section.Paragraphs Then
                        Dim ns As New RtfSection With {.PageWidth = section.PageWidth, .PageHeight = section.PageHeight}
                        section = ns : result.Sections.Add(ns) : target = ns.Paragraphs
                    End If
                Case "cell", "nestcell"
                    parInTable = True
                    EndParagraph(cellEnd:=True)
                Case "row", "nestrow"
                    Dim last = target.LastOrDefault()
                    If last IsNot Nothing Then last.RowEnd = True
                Case "line" : AddChar(ChrW(11))
                Case "page" : AddChar(ChrW(12))
                Case "tab" : AddChar(vbTab)
                Case "emdash" : AddChar(ChrW(&H2014))
                Case "endash" : AddChar(ChrW(&H2013))
                Case "lquote" : AddChar(ChrW(&H2018))
                Case "rquote" : AddChar(ChrW(&H2019))
                Case "ldblquote" : AddChar(ChrW(&H201C))
                Case "rdblquote" : AddChar(ChrW(&H201D))
                Case "bullet" : AddChar(ChrW(&H2022))
                Case "u"
                    AddChar(ChrW(If(arg < 0, arg + 65536, arg))) : pendingSkip = st.Uc
                Case "uc" : st.Uc = arg
                Case "pard"
                    parStyle = 0 : parLs = 0 : parIlvl = 0 : parInTable = False : parPageBreakBefore = False
                Case "s" : parStyle = arg
                Case "ls" : parLs = arg
                Case "ilvl" : parIlvl = arg
                Case "intbl" : parInTable = True
                Case "sbknone" : section.BreakType = "continuous"
                Case "sbkpage", "sbkodd", "sbkeven", "sbkcol" : section.BreakType = Nothing
                Case "pagebb" : parPageBreakBefore = True
                Case "pgwsxn", "paperw" : section.PageWidth = arg
                Case "pghsxn", "paperh" : section.PageHeight = arg
                Case "deff" : defaultFont = arg
                Case "plain" : SetProps(Sub(cp)
                                            Dim n As New RtfCharProps
                                            cp.Bold = False : cp.Italic = False : cp.Underline = False : cp.Size = n.Size
                                            cp.FontName = FontOf(defaultFont) : cp.ForeColor = Color.Empty : cp.BackColor = Color.Empty : cp.StyleName = Nothing
                                        End Sub)
                Case "b" : SetProps(Sub(cp) cp.Bold = onOff)
                Case "i" : SetProps(Sub(cp) cp.Italic = onOff)
                Case "ul", "uld", "uldb", "ulw", "uldash", "ulth", "ulwave"
                    SetProps(Sub(cp) cp.Underline = onOff)
                Case "ulnone" : SetProps(Sub(cp) cp.Underline = False)
                Case "f" : SetProps(Sub(cp) cp.FontName = FontOf(arg))
                Case "fs" : SetProps(Sub(cp) cp.Size = arg / 2.0F)
                Case "cf" : SetProps(Sub(cp) cp.ForeColor = ColorOf(arg))
                Case "cb", "highlight", "chcbpat" : SetProps(Sub(cp) cp.BackColor = ColorOf(arg))
                Case "cs" : SetProps(Sub(cp) cp.StyleName = If(result.Styles.ContainsKey(10000 + arg), result.Styles(10000 + arg).Name, Nothing))
            End Select
        End Sub

        Private Sub SetProps(change As Action(Of RtfCharProps))
            FlushText()
            change(st.C)
        End Sub

        Private Function FontOf(i As Integer) As String
            Return If(fonts.ContainsKey(i), fonts(i), Nothing)
        End Function

        Private Function ColorOf(i As Integer) As Color
            Return If(i > 0 AndAlso i < colors.Count, colors(i), Color.Empty)
        End Function

        ' End of a group: the destinations that collect text take it here.
        Private Sub EndGroup()
            Dim parent As Dest = If(stack.Count > 0, stack.Peek().D, Dest.Body)
            If st.D = parent Then Return
            Dim t As String = destText.ToString()
            Select Case st.D
                Case Dest.LevelText
                    ' \'NN length byte, then the text with level placeholders \'00..\'08, then ';'
                    If curLevel IsNot Nothing AndAlso t.Length > 0 Then
                        Dim n As Integer = AscW(t(0))
                        Dim body As String = t.Substring(1, Math.Min(n, t.Length - 1))
                        Dim sb As New StringBuilder
                        For Each ch In body
                            If AscW(ch) < 10 Then sb.Append("%" & (AscW(ch) + 1)) Else sb.Append(ch)
                        Next
                        curLevel.LevelText = sb.ToString()
                    End If
                    destText.Clear()
                Case Dest.Picture
                    Dim hex As New StringBuilder
                    For Each ch In t
                        If Uri.IsHexDigit(ch) Then hex.Append(ch)
                    Next
                    Dim h As String = hex.ToString()
                    Dim bytes((h.Length \ 2) - 1) As Byte
                    For i As Integer = 0 To bytes.Length - 1
                        bytes(i) = Convert.ToByte(h.Substring(2 * i, 2), 16)
                    Next
                    picProps.Picture = bytes
                    picProps.PicWidth = picProps.PicWidth * picScale(0) \ 100 : picProps.PicHeight = picProps.PicHeight * picScale(1) \ 100
                    If stack.Count > 0 AndAlso (parent = Dest.Body OrElse parent = Dest.Header OrElse parent = Dest.Footer) Then
                        para.Runs.Add(picProps)
                    End If
                    destText.Clear()
                Case Dest.BookmarkStart, Dest.BookmarkEnd
                    AddRun(If(st.D = Dest.BookmarkStart, RtfRunKind.BookmarkStart, RtfRunKind.BookmarkEnd), t.Trim())
                    destText.Clear()
                Case Dest.Header, Dest.Footer
                    If para.Runs.Count > 0 Then EndParagraph()
                    target = savedTarget : para = savedPara
            End Select
        End Sub

        Private Sub FlushText()
            If text.Length = 0 Then Return
            Dim r As New RtfRun With {.Text = text.ToString(), .Props = st.C.Clone(), .IsFieldCode = st.D = Dest.FieldInst}
            If r.Props.FontName Is Nothing Then r.Props.FontName = FontOf(defaultFont)
            text.Clear()
            para.Runs.Add(r)
        End Sub

        Private Sub AddRun(kind As RtfRunKind, t As String)
            FlushText()
            para.Runs.Add(New RtfRun With {.Kind = kind, .Text = t, .Props = st.C.Clone()})
        End Sub

        Private Sub EndParagraph(Optional cellEnd As Boolean = False)
            FlushText()
            para.StyleName = If(result.Styles.ContainsKey(parStyle), result.Styles(parStyle).Name, Nothing)
            para.ListId = parLs : para.ListLevel = parIlvl
            para.InTable = parInTable : para.CellEnd = cellEnd : para.PageBreakBefore = parPageBreakBefore
            target.Add(para)
            para = New RtfParagraph
        End Sub
    End Class

    Friend Module RtfWriter
        ' Valid RTF of the given paragraphs: a font table and a colour table built from what the runs use.
        Friend Function Write(paragraphs As List(Of RtfParagraph)) As String
            Dim fonts As New List(Of String) From {"Times New Roman"}
            Dim colors As New List(Of Color)
            Dim body As New StringBuilder
            Dim colorIndex = Function(c As Color) As Integer
                                 If c.IsEmpty Then Return 0
                                 Dim k As Integer = colors.FindIndex(Function(x) x.ToArgb() = c.ToArgb())
                                 If k < 0 Then colors.Add(c) : k = colors.Count - 1
                                 Return k + 1
                             End Function
            For pi As Integer = 0 To paragraphs.Count - 1
                Dim para = paragraphs(pi)
                If para.RowCells > 0 Then
                    body.Append("\trowd")
                    For k As Integer = 1 To para.RowCells
                        ' In this stub every row is 9000 twips wide, split evenly among its cells.
                        ' With 3 cells, that gives \cellx3000, \cellx6000 and \cellx9000.
                        ' DevExpress writes the table's own cell widths.
                        body.Append("\cellx" & k * 9000 \ para.RowCells)
                    Next
                    body.Append(vbCrLf)
                End If
                ' Paragraphs are written with only \pard, \plain and \intbl, so this stub drops
                ' paragraph styles, list numbering, alignment and page settings. DevExpress
                ' includes a stylesheet, a list table and section properties in its RTF output.
                body.Append("\pard\plain ")
                If para.InTable Then body.Append("\intbl ")
                For Each r In para.Runs
                    ' The writer in this stub leaves out bookmarks and field codes, and writes a
                    ' field's result as plain text. DevExpress writes fields into the RTF with
                    ' their codes.
                    If (r.Kind <> RtfRunKind.Text AndAlso r.Kind <> RtfRunKind.Picture) OrElse r.IsFieldCode Then Continue For
                    Dim cp = If(r.Props, New RtfCharProps)
                    Dim fi As Integer = 0
                    If Not String.IsNullOrEmpty(cp.FontName) Then
                        fi = fonts.IndexOf(cp.FontName)
                        If fi < 0 Then fonts.Add(cp.FontName) : fi = fonts.Count - 1
                    End If
                    body.Append("{\f" & fi & If(cp.Size > 0, "\fs" & CInt(cp.Size * 2), ""))
                    If cp.Bold Then body.Append("\b")
                    If cp.Italic Then body.Append("\i")
                    If cp.Underline Then body.Append("\ul")
                    If Not cp.ForeColor.IsEmpty Then body.Append("\cf" & colorIndex(cp.ForeColor))
                    If Not cp.BackColor.IsEmpty Then body.Append("\highlight" & colorIndex(cp.BackColor))
                    body.Append(" ")
                    If r.Kind = RtfRunKind.Picture Then
                        body.Append(PictureRtf(r))
                    Else
                        body.Append(EscapeText(r.Text))
                    End If
                    body.Append("}")
                Next
                If para.CellEnd Then body.Append("\cell") Else If pi < paragraphs.Count - 1 Then body.Append("\par")
                If para.RowEnd Then body.Append("\row")
                body.Append(vbCrLf)
            Next
            Dim sb As New StringBuilder("{\rtf1\ansi\ansicpg1252\deff0\uc1{\fonttbl")
            For i As Integer = 0 To fonts.Count - 1
                sb.Append("{\f" & i & "\fnil " & EscapeText(fonts(i)) & ";}")
            Next
            sb.Append("}{\colortbl;")
            For Each c In colors
                sb.Append("\red" & c.R & "\green" & c.G & "\blue" & c.B & ";")
            Next
            sb.Append("}" & vbCrLf).Append(body).Append("}")
            Return sb.ToString()
        End Function

        Private Function PictureRtf(r As RtfRun) As String
            If r.Picture Is Nothing OrElse r.Picture.Length = 0 Then Return ""
            Dim kind As String = "pngblip"
            If r.Picture.Length > 2 AndAlso r.Picture(0) = &HFF AndAlso r.Picture(1) = &HD8 Then kind = "jpegblip"
            If r.Picture.Length > 4 AndAlso r.Picture(0) = 1 AndAlso r.Picture(1) = 0 AndAlso r.Picture(2) = 0 AndAlso r.Picture(3) = 0 Then kind = "emfblip"
            Dim sb As New StringBuilder("{\pict\" & kind)
            If r.PicWidth > 0 Then sb.Append("\picwgoal" & r.PicWidth & "\pichgoal" & r.PicHeight)
            sb.Append(vbCrLf)
            For i As Integer = 0 To r.Picture.Length - 1
                sb.Append(r.Picture(i).ToString("x2"))
                If i Mod 64 = 63 Then sb.Append(vbCrLf)
            Next
            Return sb.Append("}").ToString()
        End Function

        Friend Function EscapeText(s As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In s
                Select Case c
                    Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(c)
                    Case vbTab : sb.Append("\tab ")
                    Case ChrW(11), vbLf : sb.Append("\line ")
                    Case ChrW(12) : sb.Append("\page ")
                    Case vbCr
                    Case Else
                        Dim u As Integer = AscW(c)
                        If u < 128 Then
                            sb.Append(c)
                        Else
                            Dim b As Integer = RichEditPdfExport.CharToCp1252(c)
                            If b >= 0 Then
                                sb.Append("\'" & b.ToString("x2"))
                            Else
                                sb.Append("\u" & If(u > 32767, u - 65536, u) & "?")
                            End If
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function
    End Module
End Namespace

Namespace DevExpress.XtraRichEdit.API.Native
    Partial Public Class Document
        ' LoadDocument of RTF text: the parsed content appended to the (cleared) model.
        Private Sub ReadRtf(rtf As String)
            Dim c As RtfContent = RtfReader.Parse(rtf)
            If c.DefaultFont IsNot Nothing Then DefaultChar = New CharFmt With {.Font = c.DefaultFont, .Size = 12}
            Dim styleIds As New Dictionary(Of String, String)
            For Each st In c.Styles.Values.Where(Function(x) Not String.IsNullOrEmpty(x.Name))
                Dim kind As String = If(st.IsCharacter, "character", "paragraph")
                Dim def As StyleDef = Styles.FirstOrDefault(Function(d) d.Name.Equals(st.Name, StringComparison.OrdinalIgnoreCase) AndAlso d.Kind = kind)
                If def Is Nothing Then
                    Dim id As String = StrConv(st.Name, VbStrConv.ProperCase).Replace(" ", "")
                    While StyleOf(id, Nothing) IsNot Nothing
                        id &= "1"
                    End While
                    def = New StyleDef With {.Id = id, .Name = st.Name, .Kind = kind}
                    Styles.Add(def)
                End If
                If st.ListId > 0 Then def.NumId = st.ListId : def.Ilvl = st.ListLevel
                styleIds(kind & ":" & st.Name) = If(def.IsDefault, Nothing, def.Id)
            Next
            Dim formats As String() = {"decimal", "upperRoman", "lowerRoman", "upperLetter", "lowerLetter"}
            For Each l In c.Lists.Values
                Dim a As New AbsNum With {.Id = l.Id}
                For k As Integer = 0 To Math.Min(8, l.Levels.Count - 1)
                    Dim lv = l.Levels(k)
                    Dim fmt As String = If(lv.Format < 5, formats(lv.Format), If(lv.Format = 22, "decimalZero", If(lv.Format = 23, "bullet", If(lv.Format = 255, "none", "decimal"))))
                    a.Levels(k) = New NumLevel With {.Start = lv.Start, .Fmt = fmt, .Text = lv.LevelText, .IsLgl = lv.Legal,
                                                     .Suff = If(lv.Follow = 1, "space", If(lv.Follow = 2, "nothing", "tab"))}
                Next
                AbsNums(l.Id) = a
            Next
            For Each kv In c.ListOverrides
                Nums(kv.Key) = New NumDef With {.Id = kv.Key, .AbsId = kv.Value}
            Next
            For si As Integer = 0 To c.Sections.Count - 1
                Dim sec As RtfSection = c.Sections(si)
                Dim data As SectionData = If(si = c.Sections.Count - 1, LastSect, New SectionData)
                data.PageW = sec.PageWidth : data.PageH = sec.PageHeight : data.BreakType = sec.BreakType
                If sec.Header.Count > 0 Then data.Headers("default") = RtfImport.SubDocOf(Me, sec.Header, styleIds)
                If sec.Footer.Count > 0 Then data.Footers("default") = RtfImport.SubDocOf(Me, sec.Footer, styleIds)
                RtfImport.AppendParagraphs(Me, sec.Paragraphs, styleIds)
                If si < c.Sections.Count - 1 Then Chars(Chars.Count - 1).P.Sect = data
            Next
        End Sub
    End Class

    Partial Public Class SubDocument
        ' GetRtfText: the range's paragraphs with their effective character formatting and pictures.
        Private Sub WriteRtf(range As DocumentRange, ByRef rtf As String)
            Dim d As Document = Owner
            Dim paras As New List(Of RtfParagraph)
            Dim cur As New RtfParagraph
            Dim cache As New Dictionary(Of String, RtfCharProps)
            Dim s As Integer = Math.Max(0, range.Start.Pos), e As Integer = Math.Min(range.End.Pos, Chars.Count)
            MarkList()
            For i As Integer = s To e - 1
                Dim ch As Ch = Chars(i)
                If ch.IsMark Then
                    Dim cell As TableCell = ch.P.Cell
                    If cell IsNot Nothing Then
                        ' \cell ends a cell's last paragraph, \row its row's; a row's first paragraph opens it (\trowd)
                        Dim ms = MarkList()
                        Dim nextCell As TableCell = If(ch.PIdx + 1 < ms.Count, ms(ch.PIdx + 1).P.Cell, Nothing)
                        Dim prevCell As TableCell = If(ch.PIdx > 0, ms(ch.PIdx - 1).P.Cell, Nothing)
                        cur.InTable = True
                        cur.CellEnd = nextCell IsNot cell
                        cur.RowEnd = nextCell Is Nothing OrElse nextCell.Row IsNot cell.Row
                        If prevCell Is Nothing OrElse prevCell.Row IsNot cell.Row OrElse paras.Count = 0 Then
                            cur.RowCells = ms.Where(Function(m) m.P.Cell IsNot Nothing AndAlso m.P.Cell.Row Is cell.Row).Select(Function(m) m.P.Cell).Distinct().Count()
                        End If
                    End If
                    paras.Add(cur) : cur = New RtfParagraph
                    Continue For
                End If
                Dim mark As Ch = MarkList()(ParaIndexAt(i))
                Dim key As String = mark.P.Style & "|" & ch.F.GetHashCode()
                Dim props As RtfCharProps = Nothing
                If Not cache.TryGetValue(key, props) Then props = RtfImport.Effective(d, ch.F, mark.P.Style) : cache(key) = props
                Dim last As RtfRun = cur.Runs.LastOrDefault()
                If ch.Img IsNot Nothing Then
                    cur.Runs.Add(New RtfRun With {.Kind = RtfRunKind.Picture, .Props = props, .Picture = ch.Img.Bytes,
                                                  .PicWidth = CInt(ch.Img.Cx \ 635), .PicHeight = CInt(ch.Img.Cy \ 635)})
                ElseIf last IsNot Nothing AndAlso last.Kind = RtfRunKind.Text AndAlso last.Props Is props Then
                    last.Text &= ch.C
                Else
                    cur.Runs.Add(New RtfRun With {.Text = ch.C, .Props = props})
                End If
            Next
            If cur.Runs.Count > 0 OrElse paras.Count = 0 Then paras.Add(cur)
            rtf = RtfWriter.Write(paras)
        End Sub
    End Class

    Friend Module RtfImport
        Friend Function SubDocOf(doc As Document, paras As List(Of RtfParagraph), styleIds As Dictionary(Of String, String)) As SubDocument
            Dim sd As New SubDocument(doc)
            sd.ClearContent()
            AppendParagraphs(sd, paras, styleIds)
            If sd.Chars.Count = 0 Then sd.AppendMark(New ParaFmt, New CharFmt)
            Return sd
        End Function

        Friend Sub AppendParagraphs(sd As SubDocument, paras As List(Of RtfParagraph), styleIds As Dictionary(Of String, String))
            Dim fmts As New Dictionary(Of RtfCharProps, CharFmt)
            Dim fmtOf = Function(p As RtfCharProps) As CharFmt
                            Dim f As CharFmt = Nothing
                            If p Is Nothing Then Return New CharFmt
                            If Not fmts.TryGetValue(p, f) Then
                                Dim sid As String = Nothing
                                If p.StyleName IsNot Nothing Then styleIds.TryGetValue("character:" & p.StyleName, sid)
                                f = New CharFmt With {.B = p.Bold, .I = p.Italic, .U = p.Underline, .Font = p.FontName, .Size = p.Size,
                                                      .Fore = p.ForeColor, .Back = p.BackColor, .Style = sid}
                                fmts(p) = f
                            End If
                            Return f
                        End Function
            Dim fields As New Stack(Of String())   ' code, result start
            Dim bookmarks As New Dictionary(Of String, Integer)
            Dim table As TableDef = Nothing, row As TableRow = Nothing, cell As TableCell = Nothing
            For Each para In paras
                Dim lastFmt As CharFmt = Nothing
                For Each r In para.Runs
                    Dim pos As Integer = sd.Chars.Count
                    Select Case r.Kind
                        Case RtfRunKind.Text
                            If r.IsFieldCode Then
                                If fields.Count > 0 Then fields.Peek()(0) &= r.Text
                            Else
                                lastFmt = fmtOf(r.Props)
                                For Each c As Char In r.Text
                                    sd.Chars.Add(New Ch(c, lastFmt))
                                Next
                            End If
                        Case RtfRunKind.Picture
                            If r.Picture IsNot Nothing AndAlso r.Picture.Length > 0 Then
                                Dim b = r.Picture
                                Dim ct As String = If(b(0) = &HFF, "image/jpeg", If(b(0) = &H89, "image/png", If(b(0) = 1, "image/x-emf", "image/x-wmf")))
                                sd.Chars.Add(New Ch(ChrW(&HFFFC), fmtOf(r.Props)) With {.Img = New ImageData With {.Bytes = b, .ContentType = ct,
                                             .Cx = Math.Max(1, r.PicWidth) * 635L, .Cy = Math.Max(1, r.PicHeight) * 635L}})
                            End If
                        Case RtfRunKind.FieldStart : fields.Push({"", "-1"})
                        Case RtfRunKind.FieldSeparator : If fields.Count > 0 Then fields.Peek()(1) = pos.ToString()
                        Case RtfRunKind.FieldEnd
                            If fields.Count > 0 Then
                                Dim f = fields.Pop()
                                Dim st As Integer = If(f(1) = "-1", pos, CInt(f(1)))
                                sd.FieldList.Add(New Field(f(0).Trim(), sd.Rng(st, pos)))
                            End If
                        Case RtfRunKind.BookmarkStart : bookmarks(r.Text) = pos
                        Case RtfRunKind.BookmarkEnd
                            If bookmarks.ContainsKey(r.Text) Then sd.BookmarkList.Items.Add(New Bookmark(r.Text, sd.Rng(bookmarks(r.Text), pos)))
                    End Select
                Next
                Dim pf As New ParaFmt With {.PageBreakBefore = para.PageBreakBefore}
                If para.StyleName IsNot Nothing Then styleIds.TryGetValue("paragraph:" & para.StyleName, pf.Style)
                If para.ListId > 0 Then pf.NumId = para.ListId : pf.Ilvl = para.ListLevel
                If para.InTable Then
                    If table Is Nothing Then table = New TableDef : row = Nothing
                    If row Is Nothing Then row = New TableRow With {.Table = table} : cell = Nothing
                    If cell Is Nothing Then cell = New TableCell With {.Row = row}
                    pf.Cell = cell
                    If para.CellEnd Then cell = Nothing
                    If para.RowEnd Then row = Nothing
                Else
                    table = Nothing
                End If
                sd.AppendMark(pf, If(lastFmt, New CharFmt))
            Next
            sd.Touch()
        End Sub

        ' The formatting a character shows: direct formatting over its character style, its paragraph style
        ' (and the styles these are based on), then the document's defaults.
        Friend Function Effective(d As Document, f As CharFmt, paraStyle As String) As RtfCharProps
            Dim chain As New List(Of CharFmt) From {f}
            For Each start In {f.Style, If(paraStyle, d.StyleOf(Nothing, "paragraph")?.Id)}
                Dim s As StyleDef = If(start Is Nothing, Nothing, d.StyleOf(start, Nothing))
                Dim guard As Integer = 0
                While s IsNot Nothing AndAlso guard < 20
                    chain.Add(s.C)
                    s = If(s.BasedOn Is Nothing, Nothing, d.StyleOf(s.BasedOn, Nothing)) : guard += 1
                End While
            Next
            chain.Add(d.DefaultChar)
            Return New RtfCharProps With {.Bold = chain.Any(Function(x) x.B), .Italic = chain.Any(Function(x) x.I), .Underline = chain.Any(Function(x) x.U),
                .FontName = chain.Select(Function(x) x.Font).FirstOrDefault(Function(x) x IsNot Nothing),
                .Size = chain.Select(Function(x) x.Size).FirstOrDefault(Function(x) x > 0),
                .ForeColor = chain.Select(Function(x) x.Fore).FirstOrDefault(Function(x) Not x.IsEmpty),
                .BackColor = chain.Select(Function(x) x.Back).FirstOrDefault(Function(x) Not x.IsEmpty)}
        End Function
    End Module
End Namespace
