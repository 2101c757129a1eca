' Stand-in for the DevExpress XtraRichEdit document API (API.Native): a working in-memory document model.
'
' Internal model (Friend; RichEditRtf.vb and RichEditLayout.vb code against it):
' - SubDocument (the body, a header, a footer) holds Chars As List(Of Ch): one element per document position.
'   Edit Chars in the middle only through InsertRaw/DeleteRaw (readers may append at the end). Ch.Idx/PIdx are
'   renumbered lazily: call MarkList() (all marks, indexed) or EnsureIndexed(mark) first; MarkAt(pos) finds the
'   mark ending the paragraph that holds pos; ParaStart(i) is where paragraph i begins.
'   Ch.C: a text character, ChrW(9) tab, ChrW(11) line break, ChrW(12) page break, ChrW(13) a paragraph mark
'   (Ch.IsMark), ChrW(&HFFFC) a picture (Ch.Img As ImageData). Ch.F As CharFmt is the direct character
'   formatting (shared by many chars: clone before changing). A mark holds Ch.P As ParaFmt: style id, numbering
'   (NumId -1 = from the style, 0 = none; Ilvl -1 = from the style), alignment, indents, Cell (TableCell, the
'   table cell holding the paragraph) and, on the last mark of every section but the last, Sect (SectionData).
'   The last Ch of a SubDocument is always a paragraph mark and is never deleted.
' - Document (the body) adds LastSect (the final section), Styles (StyleDef, by id), AbsNums/Nums (numbering),
'   DefaultChar, Comments. A section's Headers/Footers map "default"/"first"/"even" to SubDocuments.
' - Fields (result range), Bookmarks and Comments hold DocumentRange objects; positions handed out are tracked
'   and follow InsertRaw/DeleteRaw. SubDocument.ListText(mark) gives the list number as a word processor shows it:
'   one counter set per abstract list (shared by its w:num), a startOverride restarts the list at that num's
'   first paragraph, a level restarts after any higher one (or as lvlRestart says), a higher level not started
'   yet shows its start value (as LibreOffice does), isLgl shows the higher levels in decimal.
' - RichEditDocx.vb reads and writes .docx; RichEditControl.vb/RichEditView.vb are the control and its view.
' - Builders for readers: sd.Append(ch), New Ch(c, fmt), sd.AppendMark(ParaFmt, CharFmt), doc.Clear().
' - Hooks: Document.ReadRtf(rtf) (Partial, in RichEditRtf.vb) fills the model from RTF text;
'   SubDocument.WriteRtf(range, ByRef rtf) (Partial, in RichEditRtf.vb) gives GetRtfText.
'   RichEditLayoutModel.PositionText(doc) / SectionStarts(doc) (below) feed the page layout.
Imports DevExpress.XtraRichEdit.API.Native.Implementation

Namespace DevExpress.XtraRichEdit.API.Native

    Friend Class CharFmt
        Public B, I, U, S As Boolean
        Public Font As String
        Public Size As Single             ' points, 0 = inherited
        Public Fore As Color = Color.Empty
        Public Back As Color = Color.Empty ' highlight / shading, Empty = none
        Public Style As String            ' character style id
        Public VAlign As String           ' "superscript", "subscript" or Nothing
        Public Function Clone() As CharFmt
            Return DirectCast(MemberwiseClone(), CharFmt)
        End Function
        Public Function Same(o As CharFmt) As Boolean
            Return o IsNot Nothing AndAlso B = o.B AndAlso I = o.I AndAlso U = o.U AndAlso S = o.S AndAlso Font = o.Font AndAlso
                Size = o.Size AndAlso Fore.ToArgb() = o.Fore.ToArgb() AndAlso Fore.IsEmpty = o.Fore.IsEmpty AndAlso
                Back.ToArgb() = o.Back.ToArgb() AndAlso Back.IsEmpty = o.Back.IsEmpty AndAlso Style = o.Style AndAlso VAlign = o.VAlign
        End Function
    End Class

    Friend Class ParaFmt
        Public Style As String
        Public NumId As Integer = -1, Ilvl As Integer = -1
        Public Align As String             ' "left", "center", "right", "both"
        Public IndL, IndR, IndFirst, SpBefore, SpAfter As Integer?  ' twips; IndFirst < 0 = hanging
        Public PageBreakBefore As Boolean
        Public Cell As TableCell
        Public Sect As SectionData
        Public Function Clone() As ParaFmt
            Return DirectCast(MemberwiseClone(), ParaFmt)
        End Function
    End Class

    Friend Class ImageData
        Public Bytes As Byte()
        Public ContentType As String = "image/png"
        Public Cx, Cy As Long                  ' EMU (914400 an inch)
    End Class

    Friend Class TableDef
        Public RawPr, RawGrid As String        ' w:tblPr / w:tblGrid as read
    End Class
    Friend Class TableRow
        Public Table As TableDef
        Public RawPr As String
    End Class
    Friend Class TableCell
        Public Row As TableRow
        Public RawPr As String
    End Class

    Friend Class SectionData
        Public PageW As Integer = 11906, PageH As Integer = 16838  ' twips (A4)
        Public MarL As Integer = 1417, MarR As Integer = 1417, MarT As Integer = 1417, MarB As Integer = 1417
        Public Landscape, TitlePg As Boolean
        Public BreakType As String              ' "nextPage", "continuous", ... Nothing = next page
        Public Headers As New Dictionary(Of String, SubDocument)
        Public Footers As New Dictionary(Of String, SubDocument)
    End Class

    Friend Class StyleDef
        Public Id, Name, Kind, BasedOn As String  ' Kind: "paragraph", "character", "table", "numbering"
        Public IsDefault As Boolean
        Public NumId As Integer = -1, Ilvl As Integer = -1
        Public C As New CharFmt
        Public P As New ParaFmt
    End Class

    Friend Class NumLevel
        Public Start As Integer = 1
        Public Fmt As String = "decimal"        ' decimal, decimalZero, lowerLetter, upperLetter, lowerRoman, upperRoman, bullet, none
        Public Text As String = "%1."           ' lvlText
        Public Suff As String = "tab"           ' tab, space, nothing
        Public PStyle As String
        Public IsLgl As Boolean
        Public Restart As Integer = -1          ' lvlRestart, -1 = after any higher level
        Public IndL As Integer?, Hanging As Integer?
    End Class
    Friend Class AbsNum
        Public Id As Integer
        Public Levels(8) As NumLevel
        Public StyleLink As String              ' numStyleLink: the levels are those of that numbering style's list
    End Class
    Friend Class NumDef
        Public Id, AbsId As Integer
        Public StartOverride As New Dictionary(Of Integer, Integer)
        Public LevelOverride As New Dictionary(Of Integer, NumLevel)
    End Class

    Friend Class Ch
        Public C As Char
        Public F As CharFmt
        Public P As ParaFmt
        Public Img As ImageData
        Friend Idx, PIdx As Integer
        Friend Dead As Boolean
        Friend Para As Paragraph
        Public Sub New(c As Char, f As CharFmt)
            Me.C = c : Me.F = f
        End Sub
        Public ReadOnly Property IsMark As Boolean
            Get
                Return C = ChrW(13)
            End Get
        End Property
    End Class

    Public Class SubDocument
        Friend Chars As New List(Of Ch)
        Friend Owner As Document
        Friend FieldList As New List(Of Field)
        Friend ReadOnly BookmarkList As New BookmarkCollection(Me)
        Friend Version As Integer
        Private tracked As New List(Of WeakReference(Of DocumentPosition))
        Private trackedLimit As Integer = 1024
        Private validUpTo As Integer            ' Chars(0 .. validUpTo-1) hold their Idx; marks lists the marks among them
        Private marks As New List(Of Ch)
        Private numValidBelow As Integer        ' cached list numbers hold for paragraphs with a lower index
        Private numTexts As Dictionary(Of Ch, String)
        Friend Event Changed()

        Friend Sub New(owner As Document)
            Me.Owner = If(owner, TryCast(Me, Document))
            Chars.Add(NewMark(New ParaFmt, New CharFmt))
        End Sub

        Friend Shared Function NewMark(p As ParaFmt, f As CharFmt) As Ch
            Return New Ch(ChrW(13), f) With {.P = p}
        End Function

        ' --- builders and raw edits (positions follow) ---
        Friend Sub ClearContent()
            Chars.Clear() : FieldList.Clear() : BookmarkList.Items.Clear()
            Invalidate(0)
            Touch()
        End Sub
        Friend Sub Append(c As Ch)
            Chars.Add(c)
            Touch()
        End Sub
        Friend Sub AppendMark(p As ParaFmt, f As CharFmt)
            NumChanged(0)
            Append(NewMark(p, f))
        End Sub

        Friend Sub Touch()
            Version += 1
            RaiseEvent Changed()
        End Sub

        Friend Sub Track(p As DocumentPosition)
            If tracked.Count >= trackedLimit Then
                tracked.RemoveAll(Function(w)
                                      Dim t As DocumentPosition = Nothing
                                      Return Not w.TryGetTarget(t)
                                  End Function)
                trackedLimit = Math.Max(1024, tracked.Count * 2)
            End If
            tracked.Add(New WeakReference(Of DocumentPosition)(p))
        End Sub

        Private Sub MovePositions(f As Func(Of Integer, Integer))
            Dim t As DocumentPosition = Nothing
            For Each w In tracked
                If w.TryGetTarget(t) Then t.Pos = f(t.Pos)
            Next
        End Sub

        Friend Sub InsertRaw(pos As Integer, items As List(Of Ch))
            If items.Count = 0 Then Return
            Chars.InsertRange(pos, items)
            Invalidate(pos)
            If items.Any(Function(c) c.IsMark) Then NumChanged(0)
            Dim n As Integer = items.Count
            MovePositions(Function(p) If(p > pos, p + n, p))
            Touch()
        End Sub

        Friend Sub DeleteRaw(start As Integer, len As Integer)
            start = Math.Max(0, start)
            If start + len > Chars.Count - 1 Then len = Chars.Count - 1 - start
            If len <= 0 Then Return
            Dim e As Integer = start + len
            FieldList.RemoveAll(Function(f) f.Range.Start.Pos >= start AndAlso f.Range.End.Pos <= e)
            BookmarkList.Items.RemoveAll(Function(b) b.Range.Length > 0 AndAlso b.Range.Start.Pos >= start AndAlso b.Range.End.Pos <= e)
            If Owner Is Me Then Owner.CommentList.RemoveAll(Function(c) c.Range.Length > 0 AndAlso c.Range.Start.Pos >= start AndAlso c.Range.End.Pos <= e)
            For i As Integer = start To e - 1
                Chars(i).Dead = True
                If Chars(i).IsMark Then NumChanged(0)
            Next
            Chars.RemoveRange(start, len)
            Invalidate(start)
            MovePositions(Function(p) If(p > e, p - len, If(p > start, start, p)))
            Touch()
        End Sub

        ' --- indexes ---
        ' Indexes are renumbered lazily from the first changed position, only as far as a query needs.
        Private Sub Invalidate(fromPos As Integer)
            If fromPos >= validUpTo Then Return
            validUpTo = fromPos
            While marks.Count > 0 AndAlso marks(marks.Count - 1).Idx >= fromPos
                marks.RemoveAt(marks.Count - 1)
            End While
        End Sub
        Private Sub Extend(toPos As Integer)
            If validUpTo > Chars.Count Then Invalidate(0)
            For i As Integer = validUpTo To Math.Min(toPos, Chars.Count) - 1
                Dim c As Ch = Chars(i)
                c.Idx = i
                If c.IsMark Then c.PIdx = marks.Count : marks.Add(c)
            Next
            validUpTo = Math.Max(validUpTo, Math.Min(toPos, Chars.Count))
        End Sub
        Friend Function MarkList() As List(Of Ch)
            Extend(Chars.Count)
            Return marks
        End Function
        ' Brings the mark's Idx and PIdx up to date.
        Friend Sub EnsureIndexed(m As Ch)
            If validUpTo > Chars.Count Then Invalidate(0)
            If m.Idx < validUpTo AndAlso Chars(m.Idx) Is m Then Return
            While validUpTo < Chars.Count
                Extend(validUpTo + 1)
                If Chars(validUpTo - 1) Is m Then Return
            End While
        End Sub
        ' The paragraph mark of the paragraph holding position pos.
        Friend Function MarkAt(pos As Integer) As Ch
            For i As Integer = Math.Max(0, pos) To Chars.Count - 1
                If Chars(i).IsMark Then Return Chars(i)
            Next
            Return Chars(Chars.Count - 1)
        End Function
        Friend Sub NumChanged(fromParagraph As Integer)
            numValidBelow = Math.Min(numValidBelow, fromParagraph)
        End Sub

        Friend Function ParaOf(m As Ch) As Paragraph
            If m.Para Is Nothing Then m.Para = New Paragraph(Me, m)
            Return m.Para
        End Function

        ' Index of the paragraph holding position pos.
        Friend Function ParaIndexAt(pos As Integer) As Integer
            Dim ms = MarkList()
            Dim lo As Integer = 0, hi As Integer = ms.Count - 1
            While lo < hi
                Dim mid As Integer = (lo + hi) \ 2
                If ms(mid).Idx < pos Then lo = mid + 1 Else hi = mid
            End While
            Return lo
        End Function

        Friend Function ParaStart(pi As Integer) As Integer
            If pi = 0 Then Return 0
            If pi > marks.Count OrElse validUpTo > Chars.Count Then MarkList()
            Return marks(pi - 1).Idx + 1
        End Function

        Friend Function Pos(i As Integer) As DocumentPosition
            Return New DocumentPosition(Me, i)
        End Function
        Friend Function Rng(s As Integer, e As Integer) As DocumentRange
            Return New DocumentRange(Pos(s), Pos(e))
        End Function

        ' --- numbering as a word processor shows it ---
        Friend Function EffectiveNum(p As ParaFmt, ByRef lvl As Integer) As Integer
            Dim d As Document = Owner
            Dim numId As Integer = p.NumId
            lvl = p.Ilvl
            Dim holder As StyleDef = Nothing
            If numId < 0 Then
                Dim s As StyleDef = d.StyleOf(p.Style, "paragraph")
                Dim guard As Integer = 0
                While s IsNot Nothing AndAlso guard < 20
                    If s.NumId >= 0 Then
                        numId = s.NumId : holder = s
                        If lvl < 0 Then lvl = s.Ilvl
                        Exit While
                    End If
                    s = If(s.BasedOn Is Nothing, Nothing, d.StyleOf(s.BasedOn, Nothing))
                    guard += 1
                End While
            End If
            If numId <= 0 OrElse Not d.Nums.ContainsKey(numId) Then lvl = 0 : Return 0
            If lvl < 0 Then
                lvl = 0
                Dim levels = d.LevelsOf(d.Nums(numId))
                For k As Integer = 0 To 8
                    If levels(k) IsNot Nothing AndAlso levels(k).PStyle IsNot Nothing AndAlso
                        (levels(k).PStyle = p.Style OrElse (holder IsNot Nothing AndAlso levels(k).PStyle = holder.Id)) Then lvl = k : Exit For
                Next
            End If
            Return numId
        End Function

        Friend Function ListText(mark As Ch) As String
            Dim lvl As Integer
            If EffectiveNum(mark.P, lvl) <= 0 Then Return ""
            EnsureIndexed(mark)
            If numTexts Is Nothing OrElse mark.PIdx >= numValidBelow Then
                numTexts = ComputeNumbers()
                numValidBelow = Integer.MaxValue
            End If
            Dim s As String = Nothing
            numTexts.TryGetValue(mark, s)
            Return If(s, "")
        End Function

        Private Function ComputeNumbers() As Dictionary(Of Ch, String)
            Dim d As Document = Owner
            Dim res As New Dictionary(Of Ch, String)
            Dim counters As New Dictionary(Of Integer, Integer())   ' by abstract list: counter per level, -1 = not started
            Dim seen As New HashSet(Of Integer)
            For Each m In MarkList()
                Dim lvl As Integer
                Dim numId As Integer = EffectiveNum(m.P, lvl)
                If numId <= 0 Then Continue For
                Dim num As NumDef = d.Nums(numId)
                Dim levels As NumLevel() = d.LevelsOf(num)
                Dim key As Integer = d.AbsKey(num)
                If Not counters.ContainsKey(key) Then counters(key) = Enumerable.Repeat(-1, 9).ToArray()
                Dim c As Integer() = counters(key)
                If seen.Add(numId) Then
                    For Each kv In num.StartOverride
                        If kv.Key <= 8 Then c(kv.Key) = -1
                    Next
                End If
                Dim lv As NumLevel = If(levels(lvl), New NumLevel)
                Dim startAt As Integer = lv.Start
                If num.StartOverride.ContainsKey(lvl) AndAlso c(lvl) = -1 Then startAt = num.StartOverride(lvl)
                c(lvl) = If(c(lvl) = -1, startAt, c(lvl) + 1)
                For k As Integer = 0 To lvl - 1   ' a higher level not started yet shows (and keeps) its start value
                    If c(k) = -1 Then c(k) = If(num.StartOverride.ContainsKey(k), num.StartOverride(k), If(levels(k) Is Nothing, 1, levels(k).Start))
                Next
                For k As Integer = lvl + 1 To 8
                    Dim r As Integer = If(levels(k) Is Nothing, -1, levels(k).Restart)
                    If r <> 0 AndAlso (r < 0 OrElse lvl < r) Then c(k) = -1
                Next
                Dim txt As String = lv.Text
                If lv.Fmt = "none" Then txt = ""
                For k As Integer = 0 To 8
                    If Not txt.Contains("%" & (k + 1)) Then Continue For
                    Dim lk As NumLevel = If(levels(k), New NumLevel)
                    Dim v As Integer = If(c(k) = -1, lk.Start, c(k))
                    txt = txt.Replace("%" & (k + 1), FormatNumber(v, If(lv.IsLgl AndAlso k < lvl, "decimal", lk.Fmt)))
                Next
                Select Case lv.Suff
                    Case "space" : txt &= " "
                    Case "nothing"
                    Case Else : txt &= vbTab
                End Select
                res(m) = txt
            Next
            Return res
        End Function

        Friend Shared Function FormatNumber(n As Integer, fmt As String) As String
            Select Case fmt
                Case "decimalZero" : Return If(n < 10 AndAlso n >= 0, "0" & n, n.ToString())
                Case "lowerLetter", "upperLetter"
                    Dim s As String = ""
                    If n > 0 Then s = New String(ChrW(AscW("a"c) + (n - 1) Mod 26), (n - 1) \ 26 + 1)
                    Return If(fmt = "upperLetter", s.ToUpperInvariant(), s)
                Case "lowerRoman", "upperRoman"
                    Dim vals As Integer() = {1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1}
                    Dim syms As String() = {"m", "cm", "d", "cd", "c", "xc", "l", "xl", "x", "ix", "v", "iv", "i"}
                    Dim s As String = ""
                    For k As Integer = 0 To vals.Length - 1
                        While n >= vals(k)
                            s &= syms(k) : n -= vals(k)
                        End While
                    Next
                    Return If(fmt = "upperRoman", s.ToUpperInvariant(), s)
                Case "bullet", "none" : Return ""
                Case Else : Return n.ToString()
            End Select
        End Function

        ' --- public API ---
        Public ReadOnly Property Range As DocumentRange
            Get
                Return Rng(0, Chars.Count)
            End Get
        End Property

        Public ReadOnly Property Paragraphs As ParagraphCollection
            Get
                Return New ParagraphCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Fields As FieldCollection
            Get
                Return New FieldCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Bookmarks As BookmarkCollection
            Get
                Return BookmarkList
            End Get
        End Property

        Public ReadOnly Property Comments As CommentCollection
            Get
                Return New CommentCollection(Owner)
            End Get
        End Property

        Public ReadOnly Property Tables As TableCollection
            Get
                Return New TableCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Images As ReadOnlyDocumentImageCollection
            Get
                Dim l As New List(Of DocumentImage)
                For i As Integer = 0 To Chars.Count - 1
                    If Chars(i).Img IsNot Nothing Then l.Add(New DocumentImage(Rng(i, i + 1)))
                Next
                Return New ReadOnlyDocumentImageCollection(l)
            End Get
        End Property

        Public Function CreatePosition(start As Integer) As DocumentPosition
            Return Pos(Math.Max(0, Math.Min(start, Chars.Count)))
        End Function

        Public Function CreateRange(start As DocumentPosition, length As Integer) As DocumentRange
            Return CreateRange(start.ToInt(), length)
        End Function

        Public Function CreateRange(start As Integer, length As Integer) As DocumentRange
            Dim s As Integer = Math.Max(0, Math.Min(start, Chars.Count))
            Return Rng(s, Math.Max(s, Math.Min(s + length, Chars.Count)))
        End Function

        Public Function GetText(range As DocumentRange) As String
            Return GetText(range, Nothing)
        End Function

        ' A paragraph's own range gives its text without the mark; marks inside a longer range become line
        ' breaks. With PreserveOriginalNumbering a paragraph whose start is in the range begins with its number.
        Public Function GetText(range As DocumentRange, options As TextFragmentOptions) As String
            Dim s As Integer = Math.Max(0, range.Start.Pos), e As Integer = Math.Min(range.End.Pos, Chars.Count)
            Dim numbers As Boolean = options IsNot Nothing AndAlso options.PreserveOriginalNumbering
            Dim sb As New StringBuilder
            For i As Integer = s To e - 1
                Dim c As Ch = Chars(i)
                If numbers AndAlso (i = 0 OrElse Chars(i - 1).IsMark) Then
                    sb.Append(ListText(MarkAt(i)))
                End If
                If c.IsMark Then
                    If i < e - 1 Then sb.Append(vbCrLf)
                ElseIf c.Img Is Nothing Then
                    sb.Append(c.C)
                End If
            Next
            Return sb.ToString()
        End Function

        Public Function InsertText(position As DocumentPosition, text As String) As DocumentRange
            Dim p As Integer = Math.Max(0, Math.Min(position.Pos, Chars.Count - 1))
            Dim holder As Ch = Chars(If(p > 0 AndAlso Not Chars(p - 1).IsMark, p - 1, p))
            Dim mark As Ch = MarkAt(p)
            Dim items As New List(Of Ch)
            Dim t As String = text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            For Each c As Char In t
                If c = ChrW(13) Then items.Add(NewMark(mark.P.Clone(), holder.F)) Else items.Add(New Ch(c, holder.F))
            Next
            InsertRaw(p, items)
            Return Rng(p, p + items.Count)
        End Function

        Public Sub Delete(range As DocumentRange)
            DeleteRaw(range.Start.Pos, range.End.Pos - range.Start.Pos)
        End Sub

        Public Function BeginUpdateCharacters(range As DocumentRange) As CharacterProperties
            Return New CharacterProperties(Me, range)
        End Function
        Public Sub EndUpdateCharacters(properties As CharacterProperties)
            properties.Apply()
        End Sub

        Public Function BeginUpdateParagraphs(range As DocumentRange) As ParagraphProperties
            Return New ParagraphProperties(Me, range)
        End Function
        Public Sub EndUpdateParagraphs(properties As ParagraphProperties)
            properties.Apply()
        End Sub

        Partial Private Sub WriteRtf(range As DocumentRange, ByRef rtf As String)
        End Sub

        ' Valid RTF of the range (paragraphs, character formatting, pictures); written by RichEditRtf.vb.
        Public Function GetRtfText(range As DocumentRange) As String
            Dim rtf As String = Nothing
            WriteRtf(range, rtf)
            If rtf Is Nothing Then rtf = "{\rtf1\ansi " & GetText(range).Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace(vbCrLf, "\par ") & "}"
            Return rtf
        End Function
    End Class

    Public Class Document
        Inherits SubDocument
        Friend LastSect As New SectionData
        Friend Styles As New List(Of StyleDef)
        Friend AbsNums As New Dictionary(Of Integer, AbsNum)
        Friend Nums As New Dictionary(Of Integer, NumDef)
        Friend DefaultChar As New CharFmt
        Friend CommentList As New List(Of Comment)
        Friend RawParts As New Dictionary(Of String, String)   ' docx parts kept as read: "styles", "numbering", "theme", "fontTable"
        Private caret As DocumentPosition
        Friend Event CaretMoved()

        Public Sub New()
            MyBase.New(Nothing)
            Owner = Me
            ResetDefinitions()
        End Sub

        Friend Sub ResetDefinitions()
            LastSect = New SectionData
            Styles.Clear() : styleIndex = Nothing : AbsNums.Clear() : Nums.Clear() : CommentList.Clear() : RawParts.Clear()
            DefaultChar = New CharFmt With {.Font = "Calibri", .Size = 11}
            Styles.Add(New StyleDef With {.Id = "Normal", .Name = "Normal", .Kind = "paragraph", .IsDefault = True})
            Styles.Add(New StyleDef With {.Id = "DefaultParagraphFont", .Name = "Default Paragraph Font", .Kind = "character", .IsDefault = True})
        End Sub

        ' Empties the document entirely (no paragraph left); readers append, then EnsureEndMark.
        Friend Sub Clear()
            ClearContent()
            ResetDefinitions()
        End Sub
        Friend Sub EnsureEndMark()
            If Chars.Count = 0 OrElse Not Chars(Chars.Count - 1).IsMark Then AppendMark(New ParaFmt, New CharFmt)
        End Sub

        Private styleIndex As Dictionary(Of String, StyleDef)
        Private styleIndexOf As List(Of StyleDef)
        Private styleIndexCount As Integer = -1
        Friend Function StyleOf(id As String, kind As String) As StyleDef
            If styleIndexOf IsNot Styles OrElse styleIndexCount <> Styles.Count OrElse styleIndex Is Nothing Then
                styleIndex = New Dictionary(Of String, StyleDef)
                For Each s In Styles
                    If s.IsDefault AndAlso Not styleIndex.ContainsKey(ChrW(1) & s.Kind) Then styleIndex(ChrW(1) & s.Kind) = s
                    If s.Id IsNot Nothing AndAlso Not styleIndex.ContainsKey(s.Id) Then styleIndex(s.Id) = s
                Next
                styleIndexOf = Styles : styleIndexCount = Styles.Count
            End If
            Dim r As StyleDef = Nothing
            styleIndex.TryGetValue(If(id, ChrW(1) & kind), r)
            If r IsNot Nothing AndAlso kind IsNot Nothing AndAlso r.Kind <> kind Then Return Nothing
            Return r
        End Function

        Friend Function LevelsOf(num As NumDef) As NumLevel()
            Dim a As AbsNum = Nothing
            If Not AbsNums.TryGetValue(num.AbsId, a) Then Return New NumLevel(8) {}
            If a.StyleLink IsNot Nothing Then
                Dim s As StyleDef = StyleOf(a.StyleLink, Nothing)
                If s IsNot Nothing AndAlso s.NumId > 0 AndAlso Nums.ContainsKey(s.NumId) AndAlso Nums(s.NumId).AbsId <> a.Id Then
                    Dim b As AbsNum = Nothing
                    If AbsNums.TryGetValue(Nums(s.NumId).AbsId, b) Then a = b
                End If
            End If
            If num.LevelOverride.Count = 0 Then Return a.Levels
            Dim r As NumLevel() = DirectCast(a.Levels.Clone(), NumLevel())
            For Each kv In num.LevelOverride
                r(kv.Key) = kv.Value
            Next
            Return r
        End Function

        Friend Function AbsKey(num As NumDef) As Integer
            Return If(num.LevelOverride.Count > 0, -num.Id, num.AbsId)
        End Function

        ' Sections in order: each with the position where it starts.
        Friend Function SectionList() As List(Of Tuple(Of Integer, SectionData))
            Dim r As New List(Of Tuple(Of Integer, SectionData))
            Dim start As Integer = 0
            For i As Integer = 0 To Chars.Count - 2
                If Chars(i).IsMark AndAlso Chars(i).P.Sect IsNot Nothing Then
                    r.Add(Tuple.Create(start, Chars(i).P.Sect))
                    start = i + 1
                End If
            Next
            r.Add(Tuple.Create(start, LastSect))
            Return r
        End Function

        Public ReadOnly Property Sections As SectionCollection
            Get
                Return New SectionCollection(SectionList().Select(Function(t) New Section(Me, t.Item2)).ToList())
            End Get
        End Property

        Public ReadOnly Property ParagraphStyles As ParagraphStyleCollection
            Get
                Return New ParagraphStyleCollection(Styles.Where(Function(s) s.Kind = "paragraph").OrderBy(Function(s) If(s.IsDefault, 0, 1)).Select(Function(s) New ParagraphStyle(s)).ToList())
            End Get
        End Property

        Public ReadOnly Property CharacterStyles As CharacterStyleCollection
            Get
                Return New CharacterStyleCollection(Styles.Where(Function(s) s.Kind = "character").OrderBy(Function(s) If(s.IsDefault, 0, 1)).Select(Function(s) New CharacterStyle(s)).ToList())
            End Get
        End Property

        Public ReadOnly Property TrackChanges As New TrackChangesOptions

        Public Property CaretPosition As DocumentPosition
            Get
                If caret Is Nothing Then caret = Pos(0)
                Return Pos(Math.Min(caret.Pos, Chars.Count - 1))
            End Get
            Set(value As DocumentPosition)
                caret = Pos(value.ToInt())
                RaiseEvent CaretMoved()
            End Set
        End Property

        Partial Private Sub ReadRtf(rtf As String)
        End Sub

        ''' <summary>
        ''' The format argument is handed on, but LoadBytes never reads it, so the bytes alone
        ''' choose the reader here; DevExpress loads a file in the format it is given when one is
        ''' named.
        ''' </summary>
        Friend Sub LoadFile(path As String, format As DocumentFormat)
            Dim bytes As Byte() = File.ReadAllBytes(path)
            LoadBytes(bytes, format)
        End Sub

        ' The format is found from the content: RTF starts with "{\rtf", docx is a zip ("PK"), a Word 97 .doc
        ' is refused; anything else is read as plain text.
        Friend Sub LoadBytes(bytes As Byte(), format As DocumentFormat)
            Dim head As String = Encoding.ASCII.GetString(bytes, 0, Math.Min(8, bytes.Length))
            ' Word 97-2003 files, known by this compound-file signature, are refused with an
            ' exception before the document is cleared; DevExpress RichEdit can open .doc
            ' documents.
            If bytes.Length >= 4 AndAlso bytes(0) = &HD0 AndAlso bytes(1) = &HCF AndAlso bytes(2) = &H11 AndAlso bytes(3) = &HE0 Then
                Throw New NotSupportedException("Le format Word 97-2003 (.doc) n'est pas pris en charge : enregistrez le document au format .docx ou .rtf puis ouvrez-le à nouveau.")
            End If
            Clear()
            If head.StartsWith("{\rtf") Then
                Dim rtf As String = Encoding.GetEncoding(1252).GetString(bytes)
                ReadRtf(rtf)
            ElseIf head.StartsWith("PK") Then
                DocxIo.Read(Me, New MemoryStream(bytes))
            Else
                Dim text As String = Encoding.UTF8.GetString(bytes).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
                If text.Length > 0 AndAlso text(0) = ChrW(&HFEFF) Then text = text.Substring(1)
                Dim f As New CharFmt
                For Each c As Char In text
                    If c = ChrW(13) Then AppendMark(New ParaFmt, f) Else Append(New Ch(c, f))
                Next
            End If
            EnsureEndMark()
            caret = Nothing
            NumChanged(0)
            Touch()
        End Sub

        Friend Sub SaveFile(path As String, format As DocumentFormat)
            If format = DocumentFormat.Rtf Then
                File.WriteAllText(path, GetRtfText(Range), Encoding.GetEncoding(1252))
            ElseIf format = DocumentFormat.PlainText Then
                File.WriteAllText(path, GetText(Range))
            Else
                ' Any format other than Rtf and PlainText, Doc and Html included, is written as
                ' .docx in this stub; DevExpress writes each format it supports in that format.
                Using fs As New FileStream(path, FileMode.Create, FileAccess.ReadWrite)
                    DocxIo.Write(Me, fs)
                End Using
            End If
        End Sub

    End Class

    Public Class DocumentPosition
        Friend Pos As Integer
        Friend Doc As SubDocument
        Friend Sub New(doc As SubDocument, pos As Integer)
            Me.Doc = doc : Me.Pos = pos
            doc.Track(Me)
        End Sub
        Public Function ToInt() As Integer
            Return Pos
        End Function
        Public Overrides Function ToString() As String
            Return Pos.ToString()
        End Function
        Public Shared Operator >=(a As DocumentPosition, b As DocumentPosition) As Boolean
            Return a.Pos >= b.Pos
        End Operator
        Public Shared Operator <=(a As DocumentPosition, b As DocumentPosition) As Boolean
            Return a.Pos <= b.Pos
        End Operator
    End Class

    Public Class DocumentRange
        Friend ReadOnly S, E As DocumentPosition
        Friend Sub New(s As DocumentPosition, e As DocumentPosition)
            Me.S = s : Me.E = e
        End Sub
        Public ReadOnly Property Start As DocumentPosition
            Get
                Return S
            End Get
        End Property
        Public ReadOnly Property [End] As DocumentPosition
            Get
                Return E
            End Get
        End Property
        Public ReadOnly Property Length As Integer
            Get
                Return Math.Max(0, E.Pos - S.Pos)
            End Get
        End Property
        Public Function BeginUpdateDocument() As SubDocument
            Return S.Doc
        End Function
        ' The model has no update state to close.
        Public Sub EndUpdateDocument(document As SubDocument)
        End Sub
    End Class

    Public Class Paragraph
        Friend ReadOnly Doc As SubDocument
        Friend ReadOnly Mark As Ch
        Friend Sub New(doc As SubDocument, mark As Ch)
            Me.Doc = doc : Me.Mark = mark
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Doc.EnsureIndexed(Mark)
                Return Mark.PIdx
            End Get
        End Property
        Public ReadOnly Property Range As DocumentRange
            Get
                Dim i As Integer = Index
                Return Doc.Rng(Doc.ParaStart(i), Mark.Idx + 1)
            End Get
        End Property
        ' -1 without list numbering, else the index of its list among the document's lists, from 0.
        Public ReadOnly Property ListIndex As Integer
            Get
                Dim lvl As Integer
                Dim n As Integer = Doc.EffectiveNum(Mark.P, lvl)
                Return If(n > 0, Doc.Owner.Nums.Keys.ToList().IndexOf(n), -1)
            End Get
        End Property
    End Class

    Public Class ParagraphCollection
        Implements IEnumerable(Of Paragraph)
        Private ReadOnly doc As SubDocument
        Private ReadOnly fixedList As List(Of Paragraph)
        Friend Sub New(doc As SubDocument, Optional list As List(Of Paragraph) = Nothing)
            Me.doc = doc : fixedList = list
        End Sub
        Private Function Items() As List(Of Paragraph)
            If fixedList IsNot Nothing Then Return fixedList
            Return doc.MarkList().Select(Function(m) doc.ParaOf(m)).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return If(fixedList IsNot Nothing, fixedList.Count, doc.MarkList().Count)
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Paragraph
            Get
                If fixedList IsNot Nothing Then Return fixedList(index)
                Return doc.ParaOf(doc.MarkList()(index))
            End Get
        End Property
        Public ReadOnly Property First As Paragraph
            Get
                Return If(Count = 0, Nothing, Item(0))
            End Get
        End Property
        Public ReadOnly Property Last As Paragraph
            Get
                Return If(Count = 0, Nothing, Item(Count - 1))
            End Get
        End Property
        ' The paragraphs the range touches.
        Public Function [Get](range As DocumentRange) As ParagraphCollection
            Dim a As Integer = doc.ParaIndexAt(range.Start.Pos)
            Dim b As Integer = doc.ParaIndexAt(Math.Max(range.Start.Pos, range.End.Pos - 1))
            Dim l As New List(Of Paragraph)
            For i As Integer = a To b
                l.Add(Item(i))
            Next
            Return New ParagraphCollection(doc, l)
        End Function
        Public Sub RemoveNumberingFromParagraph(paragraph As Paragraph)
            paragraph.Mark.P.NumId = 0
            paragraph.Mark.P.Ilvl = -1
            doc.NumChanged(paragraph.Index)
            doc.Touch()
        End Sub
        ' Paragraphs deleted while enumerating are skipped; the others keep their turn.
        Public Iterator Function GetEnumerator() As IEnumerator(Of Paragraph) Implements IEnumerable(Of Paragraph).GetEnumerator
            For Each p In Items()
                If Not p.Mark.Dead Then Yield p
            Next
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Field
        Friend Code As String
        Friend ResultRange As DocumentRange
        Friend Sub New(code As String, range As DocumentRange)
            Me.Code = code : ResultRange = range
        End Sub
        Public ReadOnly Property Range As DocumentRange
            Get
                ' Gives only the field's result range; in DevExpress, Field.Range spans the whole
                ' field with its code, and the result is a separate ResultRange property.
                Return ResultRange
            End Get
        End Property
    End Class

    Public Class FieldCollection
        Private ReadOnly l As List(Of Field)
        Friend Sub New(doc As SubDocument)
            l = doc.FieldList.OrderBy(Function(f) f.Range.Start.Pos).ThenByDescending(Function(f) f.Range.End.Pos).ToList()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return l.Count
            End Get
        End Property
        Public ReadOnly Property Last As Field
            Get
                Return l.LastOrDefault()
            End Get
        End Property
    End Class

    Public Class Bookmark
        Public ReadOnly Property Name As String
        Public ReadOnly Property Range As DocumentRange
        Friend Sub New(name As String, range As DocumentRange)
            Me.Name = name : Me.Range = range
        End Sub
    End Class

    Public Class BookmarkCollection
        Implements IEnumerable(Of Bookmark)
        Friend ReadOnly Items As New List(Of Bookmark)
        Private ReadOnly doc As SubDocument
        Friend Sub New(doc As SubDocument)
            Me.doc = doc
        End Sub
        ' A name already used is renamed (name_1, name_2, ...), as ConflictNameResolution = Rename asks.
        Public Function Create(start As DocumentPosition, length As Integer, name As String) As Bookmark
            Dim n As String = name, k As Integer = 0
            While Items.Any(Function(b) b.Name = n)
                k += 1 : n = name & "_" & k
            End While
            Dim b2 As New Bookmark(n, doc.CreateRange(start, Math.Max(0, length)))
            Items.Add(b2)
            doc.Touch()
            Return b2
        End Function
        Public Function Create(range As DocumentRange, name As String) As Bookmark
            Return Create(range.Start, range.Length, name)
        End Function
        Public Sub Remove(bookmark As Bookmark)
            If bookmark IsNot Nothing AndAlso Items.Remove(bookmark) Then doc.Touch()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Bookmark
            Get
                Return Items(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of Bookmark) Implements IEnumerable(Of Bookmark).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Comment
        Public ReadOnly Property Range As DocumentRange
        Friend Author As String = ""
        Friend [Date] As DateTime = DateTime.Now
        Friend Text As String = ""
        Friend Sub New(range As DocumentRange)
            Me.Range = range
        End Sub
    End Class

    Public Class CommentCollection
        Implements IEnumerable(Of Comment)
        Private ReadOnly doc As Document
        Friend Sub New(doc As Document)
            Me.doc = doc
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return doc.CommentList.Count
            End Get
        End Property
        Public Sub Remove(comment As Comment)
            If doc.CommentList.Remove(comment) Then doc.Touch()
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of Comment) Implements IEnumerable(Of Comment).GetEnumerator
            Return doc.CommentList.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class TableCollection
        Private ReadOnly doc As SubDocument
        Friend Sub New(doc As SubDocument)
            Me.doc = doc
        End Sub
        ' Every table, each from its first paragraph's start to its last mark's end.
        Friend Function All() As List(Of NativeTable)
            Dim r As New List(Of NativeTable)
            Dim cur As TableDef = Nothing, s As Integer = 0
            For Each m In doc.MarkList()
                Dim t As TableDef = If(m.P.Cell Is Nothing, Nothing, m.P.Cell.Row.Table)
                If t IsNot cur Then
                    If t IsNot Nothing Then s = doc.ParaStart(m.PIdx) : r.Add(New NativeTable(doc, t, s, m.Idx + 1))
                    cur = t
                ElseIf t IsNot Nothing Then
                    r(r.Count - 1).SetEnd(m.Idx + 1)
                End If
            Next
            Return r
        End Function
        ' The tables that overlap the range.
        Public Function [Get](range As DocumentRange) As List(Of NativeTable)
            Return All().Where(Function(t) t.Range.Start.Pos < Math.Max(range.End.Pos, range.Start.Pos + 1) AndAlso t.Range.End.Pos > range.Start.Pos).ToList()
        End Function
    End Class

    Public Class DocumentImage
        Public ReadOnly Property Range As DocumentRange
        Friend Sub New(range As DocumentRange)
            Me.Range = range
        End Sub
    End Class

    Public Class ReadOnlyDocumentImageCollection
        Implements IEnumerable(Of DocumentImage)
        Private ReadOnly l As List(Of DocumentImage)
        Friend Sub New(l As List(Of DocumentImage))
            Me.l = l
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return l.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As DocumentImage
            Get
                Return l(i)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of DocumentImage) Implements IEnumerable(Of DocumentImage).GetEnumerator
            Return l.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return l.GetEnumerator()
        End Function
    End Class

    ' Changes are collected and applied by EndUpdateCharacters to every position of the range.
    Public Class CharacterProperties
        Private ReadOnly doc As SubDocument
        Private ReadOnly rng As DocumentRange
        Private resetAll As Boolean
        Private styleSet As CharacterStyle
        Private back As Color?
        Friend Sub New(doc As SubDocument, range As DocumentRange)
            Me.doc = doc : rng = range
        End Sub
        ' Unset, it reads the range's own background: a colour shared by the whole range, else Nothing.
        Public Property BackColor As Color?
            Get
                If back.HasValue Then Return back
                Dim s As Integer = rng.Start.Pos, e As Integer = Math.Min(rng.End.Pos, doc.Chars.Count)
                If e <= s Then Return Nothing
                Dim c As Color = doc.Chars(s).F.Back
                For i As Integer = s + 1 To e - 1
                    If doc.Chars(i).F.Back.ToArgb() <> c.ToArgb() Then Return Nothing
                Next
                Return If(c.IsEmpty, Color.Transparent, c)
            End Get
            Set(value As Color?)
                back = value
            End Set
        End Property
        Public Property Style As CharacterStyle
            Get
                Return styleSet
            End Get
            Set(value As CharacterStyle)
                styleSet = value
            End Set
        End Property
        Public Sub Reset()
            resetAll = True
        End Sub
        Friend Sub Apply()
            Dim s As Integer = rng.Start.Pos, e As Integer = Math.Min(rng.End.Pos, doc.Chars.Count)
            Dim cache As New Dictionary(Of CharFmt, CharFmt)
            For i As Integer = s To e - 1
                Dim c As Ch = doc.Chars(i)
                Dim nf As CharFmt = Nothing
                If Not cache.TryGetValue(c.F, nf) Then
                    nf = If(resetAll, New CharFmt, c.F.Clone())
                    If styleSet IsNot Nothing Then nf.Style = If(styleSet.Def.IsDefault, Nothing, styleSet.Def.Id)
                    If back.HasValue Then nf.Back = If(back.Value.A = 0, Color.Empty, back.Value)
                    cache(c.F) = nf
                End If
                c.F = nf
            Next
            doc.Touch()
        End Sub
    End Class

    Public Class ParagraphProperties
        Private ReadOnly doc As SubDocument
        Private ReadOnly rng As DocumentRange
        Private resetAll As Boolean
        Private styleSet As ParagraphStyle
        Friend Sub New(doc As SubDocument, range As DocumentRange)
            Me.doc = doc : rng = range
        End Sub
        Public Property Style As ParagraphStyle
            Get
                Return styleSet
            End Get
            Set(value As ParagraphStyle)
                styleSet = value
            End Set
        End Property
        Public Sub Reset()
            resetAll = True
        End Sub
        Friend Sub Apply()
            Dim ms = doc.MarkList()
            Dim a As Integer = doc.ParaIndexAt(rng.Start.Pos), b As Integer = doc.ParaIndexAt(Math.Max(rng.Start.Pos, rng.End.Pos - 1))
            For i As Integer = a To b
                Dim p As ParaFmt = ms(i).P
                If resetAll Then
                    p.Align = Nothing : p.IndL = Nothing : p.IndR = Nothing : p.IndFirst = Nothing
                    p.SpBefore = Nothing : p.SpAfter = Nothing : p.PageBreakBefore = False
                End If
                If styleSet IsNot Nothing Then p.Style = If(styleSet.Def.IsDefault, Nothing, styleSet.Def.Id)
            Next
            doc.NumChanged(a)
            doc.Touch()
        End Sub
    End Class

    Public Class ParagraphStyle
        Friend ReadOnly Def As StyleDef
        Friend Sub New(d As StyleDef)
            Def = d
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return Def.Name
            End Get
        End Property
    End Class

    Public Class CharacterStyle
        Friend ReadOnly Def As StyleDef
        Friend Sub New(d As StyleDef)
            Def = d
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return Def.Name
            End Get
        End Property
    End Class

    Public Class ParagraphStyleCollection
        Inherits ObjectModel.ReadOnlyCollection(Of ParagraphStyle)
        Friend Sub New(l As List(Of ParagraphStyle))
            MyBase.New(l)
        End Sub
    End Class

    Public Class CharacterStyleCollection
        Inherits ObjectModel.ReadOnlyCollection(Of CharacterStyle)
        Friend Sub New(l As List(Of CharacterStyle))
            MyBase.New(l)
        End Sub
    End Class

    Public Class TrackChangesOptions
        ''' <summary>
        ''' Only stored: nothing in this model reads it, and no edit is recorded as a revision,
        ''' unlike DevExpress, where edits made while it is true are tracked as changes.
        ''' </summary>
        Public Property Enabled As Boolean
    End Class

    Public Class Section
        Friend ReadOnly Doc As Document
        Friend ReadOnly Data As SectionData
        Friend Sub New(doc As Document, data As SectionData)
            Me.Doc = doc : Me.Data = data
        End Sub
        Private Function Part(d As Dictionary(Of String, SubDocument)) As SubDocument
            If Not d.ContainsKey("default") Then d("default") = New SubDocument(Doc)
            Return d("default")
        End Function
        Public Function BeginUpdateHeader() As SubDocument
            Return Part(Data.Headers)
        End Function
        Public Sub EndUpdateHeader(document As SubDocument)
            ' The document argument is ignored and only the owning document is touched; the
            ' footer's EndUpdateFooter does the same.
            Doc.Touch()
        End Sub
        Public Function BeginUpdateFooter() As SubDocument
            Return Part(Data.Footers)
        End Function
        Public Sub EndUpdateFooter(document As SubDocument)
            Doc.Touch()
        End Sub
    End Class

    Public Class SectionCollection
        Inherits ObjectModel.ReadOnlyCollection(Of Section)
        Friend Sub New(l As List(Of Section))
            MyBase.New(l)
        End Sub
    End Class

    ' Feeds the page layout (RichEditLayout.vb): one character a position, and where each section starts.
    Friend Module RichEditLayoutModel
        Friend Function PositionText(doc As Document) As String
            Dim sb As New StringBuilder(doc.Chars.Count)
            For Each c In doc.Chars
                sb.Append(c.C)
            Next
            Return sb.ToString()
        End Function
        ' Start position of each section with its page size in points.
        Friend Function SectionStarts(doc As Document) As List(Of Tuple(Of Integer, SizeF))
            Return doc.SectionList().Select(Function(t) Tuple.Create(t.Item1, New SizeF(t.Item2.PageW / 20.0F, t.Item2.PageH / 20.0F))).ToList()
        End Function
    End Module

End Namespace

Namespace DevExpress.XtraRichEdit.API.Native.Implementation
    Public Class TextFragmentOptions
        Public Property PreserveOriginalNumbering As Boolean
    End Class

    Public Class NativeTable
        Private ReadOnly doc As SubDocument
        Friend ReadOnly Def As TableDef
        Private s, e As Integer
        Friend Sub New(doc As SubDocument, def As TableDef, s As Integer, e As Integer)
            Me.doc = doc : Me.Def = def : Me.s = s : Me.e = e
        End Sub
        Friend Sub SetEnd(e As Integer)
            Me.e = e
        End Sub
        Public ReadOnly Property Range As DocumentRange
            Get
                Return doc.Rng(s, e)
            End Get
        End Property
    End Class
End Namespace
