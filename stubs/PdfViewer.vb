' Stand-in for DevExpress XtraPdfViewer's PdfViewer (a renderer's work, kept plain): a control that reads a PDF
' whose streams are uncompressed (or Flate), finds its pages through the page tree (MediaBox inherited), reads the
' text operators of each page's content (BT/ET, Tf, TL, Td, TD, Tm, T*, Tj, TJ, ', ", cm, q/Q; literal and hex
' strings, WinAnsi encoding) and draws a page's text runs in black on white. No fonts, images or paths are drawn.
Imports System.Text.RegularExpressions
Imports DevExpress.Pdf
Imports DevExpress.Pdf.Native

Namespace DevExpress.Pdf
    ' A piece of text shown on a page: its origin in points (PDF space, y upwards), font size in points.
    Public Class PdfTextRun
        Public Property X As Double
        Public Property Y As Double
        Public Property Size As Double
        Public Property Text As String
    End Class

    Public Class PdfPage
        Public Property WidthPt As Double
        Public Property HeightPt As Double
        Public ReadOnly Property Runs As New List(Of PdfTextRun)
    End Class
End Namespace

Namespace DevExpress.Pdf.Native
    Friend Class PdfRef
        Public Num As Integer
    End Class

    Friend Class PdfName
        Public Value As String
        Public Overrides Function ToString() As String
            Return Value
        End Function
    End Class

    Friend Class PdfOperator
        Public Value As String
    End Class

    Friend Class PdfStream
        Public Dict As Dictionary(Of String, Object)
        Public Data As Byte()
    End Class

    ' Parses PDF objects from the file's bytes (as Latin-1 text, so byte n is char n).
    Public Class PdfReader
        Private ReadOnly s As String
        Private p As Integer
        Private ReadOnly objects As New Dictionary(Of Integer, Object)
        Private Shared ReadOnly WinAnsi As String = ChrW(&H20AC) & ChrW(&HFFFD) & ChrW(&H201A) & ChrW(&H192) & ChrW(&H201E) & ChrW(&H2026) & ChrW(&H2020) & ChrW(&H2021) &
            ChrW(&H2C6) & ChrW(&H2030) & ChrW(&H160) & ChrW(&H2039) & ChrW(&H152) & ChrW(&HFFFD) & ChrW(&H17D) & ChrW(&HFFFD) & ChrW(&HFFFD) & ChrW(&H2018) &
            ChrW(&H2019) & ChrW(&H201C) & ChrW(&H201D) & ChrW(&H2022) & ChrW(&H2013) & ChrW(&H2014) & ChrW(&H2DC) & ChrW(&H2122) & ChrW(&H161) & ChrW(&H203A) &
            ChrW(&H153) & ChrW(&HFFFD) & ChrW(&H17E) & ChrW(&H178)

        Private Sub New(text As String)
            s = text
        End Sub

        Public Shared Function ReadPages(path As String) As List(Of PdfPage)
            Dim bytes As Byte() = File.ReadAllBytes(path)
            If bytes.Length < 5 OrElse Encoding.ASCII.GetString(bytes, 0, 5) <> "%PDF-" Then Throw New IOException("Not a PDF file: " & path)
            Dim r As New PdfReader(Latin1(bytes))
            r.ReadObjects()
            Dim root As Dictionary(Of String, Object) = Nothing
            Dim tr As Integer = r.s.LastIndexOf("trailer")
            If tr >= 0 Then
                r.p = tr + 7
                root = TryCast(r.Resolve(r.Get(TryCast(r.ReadValue(), Dictionary(Of String, Object)), "Root")), Dictionary(Of String, Object))
            End If
            If root Is Nothing Then root = r.objects.Values.OfType(Of Dictionary(Of String, Object)).FirstOrDefault(Function(d) Convert.ToString(r.Get(d, "Type")) = "Catalog")
            Dim pages As New List(Of PdfPage)
            If root IsNot Nothing Then r.Walk(TryCast(r.Resolve(r.Get(root, "Pages")), Dictionary(Of String, Object)), Nothing, pages, 0)
            Return pages
        End Function

        Private Shared Function Latin1(b As Byte()) As String
            Dim c(b.Length - 1) As Char
            For i As Integer = 0 To b.Length - 1
                c(i) = ChrW(b(i))
            Next
            Return New String(c)
        End Function

        Private Function [Get](d As Dictionary(Of String, Object), key As String) As Object
            Dim v As Object = Nothing
            If d IsNot Nothing AndAlso d.TryGetValue(key, v) Then Return Resolve(v)
            Return Nothing
        End Function

        Private Function Resolve(v As Object) As Object
            Dim depth As Integer = 0
            While TypeOf v Is PdfRef AndAlso depth < 32
                Dim o As Object = Nothing
                v = If(objects.TryGetValue(CType(v, PdfRef).Num, o), o, Nothing)
                depth += 1
            End While
            Return v
        End Function

        ' Every "n g obj" in the file, later ones winning (incremental updates).
        Private Sub ReadObjects()
            ' Objects are found by scanning the text, so objects kept inside compressed object
            ' streams are never read. A file whose catalog or page tree sits there loads with zero
            ' pages in this stub, unlike DevExpress, which reads object streams. Encrypted files
            ' are not decrypted either.
            Dim m As Match = Regex.Match(s, "(?<![0-9])(\d+)\s+\d+\s+obj\b")
            While m.Success
                p = m.Index + m.Length
                Try
                    objects(Integer.Parse(m.Groups(1).Value)) = ReadValue(True)
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is ArgumentOutOfRangeException OrElse TypeOf ex Is IndexOutOfRangeException
                End Try
                m = m.NextMatch()
            End While
        End Sub

        Private Sub Walk(node As Dictionary(Of String, Object), box As Object, pages As List(Of PdfPage), depth As Integer)
            If node Is Nothing OrElse depth > 64 Then Return
            If node.ContainsKey("MediaBox") Then box = [Get](node, "MediaBox")
            Dim kids As List(Of Object) = TryCast([Get](node, "Kids"), List(Of Object))
            If kids IsNot Nothing Then
                For Each k As Object In kids
                    Walk(TryCast(Resolve(k), Dictionary(Of String, Object)), box, pages, depth + 1)
                Next
                Return
            End If
            Dim mb As List(Of Object) = TryCast(box, List(Of Object))
            Dim page As New PdfPage With {.WidthPt = 612, .HeightPt = 792}
            If mb IsNot Nothing AndAlso mb.Count = 4 Then
                page.WidthPt = Math.Abs(Num(Resolve(mb(2))) - Num(Resolve(mb(0))))
                page.HeightPt = Math.Abs(Num(Resolve(mb(3))) - Num(Resolve(mb(1))))
            End If
            Dim contents As Object = [Get](node, "Contents")
            Dim parts As New List(Of Object) From {contents}
            If TypeOf contents Is List(Of Object) Then parts = CType(contents, List(Of Object)).Select(AddressOf Resolve).ToList()
            Dim text As New StringBuilder
            For Each st As PdfStream In parts.OfType(Of PdfStream)()
                text.Append(Latin1(Decode(st))).Append(vbLf)
            Next
            ReadText(text.ToString(), page)
            pages.Add(page)
        End Sub

        Private Function Decode(st As PdfStream) As Byte()
            Dim f As Object = [Get](st.Dict, "Filter")
            If TypeOf f Is List(Of Object) Then f = If(CType(f, List(Of Object)).Count > 0, Resolve(CType(f, List(Of Object))(0)), Nothing)
            If f Is Nothing Then Return st.Data
            ' Only the first filter of a chain is looked at, and anything but FlateDecode yields
            ' empty content, so that page shows no text. DevExpress decodes the other standard
            ' filters as well.
            If f.ToString() <> "FlateDecode" OrElse st.Data.Length < 2 Then Return New Byte() {}
            Using src As New MemoryStream(st.Data, 2, st.Data.Length - 2), z As New IO.Compression.DeflateStream(src, IO.Compression.CompressionMode.Decompress), dst As New MemoryStream
                z.CopyTo(dst)
                Return dst.ToArray()
            End Using
        End Function

        Private Shared Function Num(v As Object) As Double
            Return If(TypeOf v Is Double, CDbl(v), 0)
        End Function

        ' Runs the content's text operators: the text matrix and line matrix follow Td/TD/Tm/T*, the
        ' current transformation follows cm with q/Q; each shown string becomes a run at the text origin.
        Private Shared Sub ReadText(content As String, page As PdfPage)
            Dim r As New PdfReader(content)
            Dim ops As New List(Of Object)
            Dim ctm As Double() = {1, 0, 0, 1, 0, 0}, tm As Double() = ctm, tlm As Double() = ctm
            Dim stack As New Stack(Of Double())
            Dim size As Double = 12, leading As Double = 0
            Dim nextLine As Action = Sub()
                                         tlm = Mul({1, 0, 0, 1, 0, -leading}, tlm)
                                         tm = tlm
                                     End Sub
            Dim show As Action(Of String) = Sub(t)
                                                Dim m As Double() = Mul(tm, ctm)
                                                Dim scale As Double = Math.Sqrt(m(2) * m(2) + m(3) * m(3))
                                                If t.Trim().Length > 0 Then page.Runs.Add(New PdfTextRun With {.X = m(4), .Y = m(5), .Size = size * If(scale = 0, 1, scale), .Text = t})
                                                ' Each character advances the origin by half the
                                                ' font size whatever the glyph's width, and Tc, Tw
                                                ' and Tz are ignored. A later run on the same line
                                                ' therefore only roughly matches its place in the
                                                ' PDF, whereas DevExpress positions text with the
                                                ' font's real widths.
                                                tm = Mul({1, 0, 0, 1, t.Length * size * 0.5, 0}, tm)
                                            End Sub
            Do
                Dim v As Object = r.ReadValue()
                If v Is Nothing Then Exit Do
                Dim op As PdfOperator = TryCast(v, PdfOperator)
                If op Is Nothing Then
                    ops.Add(v)
                    Continue Do
                End If
                Dim n As Double() = ops.Select(Function(o) Num(o)).ToArray()
                Select Case op.Value
                    Case "q" : stack.Push(ctm)
                    Case "Q" : If stack.Count > 0 Then ctm = stack.Pop()
                    Case "cm" : If n.Length >= 6 Then ctm = Mul(n.Skip(n.Length - 6).ToArray(), ctm)
                    Case "BT" : tm = {1, 0, 0, 1, 0, 0} : tlm = tm
                    Case "Tf" : If n.Length >= 1 Then size = n(n.Length - 1)
                    Case "TL" : If n.Length >= 1 Then leading = n(0)
                    Case "Td", "TD"
                        If n.Length >= 2 Then
                            If op.Value = "TD" Then leading = -n(1)
                            tlm = Mul({1, 0, 0, 1, n(0), n(1)}, tlm) : tm = tlm
                        End If
                    Case "Tm" : If n.Length >= 6 Then tlm = n.Take(6).ToArray() : tm = tlm
                    Case "T*" : nextLine()
                    Case "Tj" : If ops.Count > 0 Then show(ToText(ops.Last()))
                    Case "'" : nextLine() : If ops.Count > 0 Then show(ToText(ops.Last()))
                    Case """" : nextLine() : If ops.Count > 0 Then show(ToText(ops.Last()))
                    Case "TJ"
                        Dim sb As New StringBuilder
                        For Each part As Object In If(TryCast(ops.LastOrDefault(), List(Of Object)), New List(Of Object))
                            If TypeOf part Is Double Then
                                ' Of the TJ offsets, only those below -200 turn into a space and
                                ' all others are dropped, whereas DevExpress shifts the following
                                ' glyphs by each offset.
                                If CDbl(part) < -200 Then sb.Append(" "c)
                            Else
                                sb.Append(ToText(part))
                            End If
                        Next
                        show(sb.ToString())
                End Select
                ops.Clear()
            Loop
        End Sub

        Private Shared Function Mul(a As Double(), b As Double()) As Double()
            Return {a(0) * b(0) + a(1) * b(2), a(0) * b(1) + a(1) * b(3), a(2) * b(0) + a(3) * b(2), a(2) * b(1) + a(3) * b(3),
                    a(4) * b(0) + a(5) * b(2) + b(4), a(4) * b(1) + a(5) * b(3) + b(5)}
        End Function

        ' A string's bytes (held as chars 0-255) read as WinAnsi.
        Private Shared Function ToText(v As Object) As String
            Dim t As String = TryCast(v, String)
            If t Is Nothing Then Return ""
            Dim c As Char() = t.ToCharArray()
            For i As Integer = 0 To c.Length - 1
                ' Only WinAnsi is applied. Multi-byte codes or fonts with other encodings come out
                ' as their raw byte characters, unlike DevExpress, which maps codes through the
                ' font's encoding and ToUnicode data.
                If AscW(c(i)) >= &H80 AndAlso AscW(c(i)) < &HA0 Then c(i) = WinAnsi(AscW(c(i)) - &H80)
            Next
            Return New String(c)
        End Function

        Private Sub SkipSpace()
            While p < s.Length
                If s(p) = "%"c Then
                    While p < s.Length AndAlso s(p) <> vbLf AndAlso s(p) <> vbCr
                        p += 1
                    End While
                ElseIf (" " & vbTab & vbCr & vbLf & vbFormFeed & ChrW(0)).IndexOf(s(p)) >= 0 Then
                    p += 1
                Else
                    Exit While
                End If
            End While
        End Sub

        Private Function IsDelim(c As Char) As Boolean
            Return (" " & vbTab & vbCr & vbLf & vbFormFeed & ChrW(0) & "()<>[]{}/%").IndexOf(c) >= 0
        End Function

        ' One value: Double, String (bytes as chars), PdfName, List(Of Object), Dictionary, PdfRef, PdfStream
        ' (when inObject), Boolean, PdfOperator for bare words; Nothing at the end.
        Private Function ReadValue(Optional inObject As Boolean = False) As Object
            SkipSpace()
            If p >= s.Length Then Return Nothing
            Dim c As Char = s(p)
            Select Case c
                Case "/"c
                    p += 1
                    Dim st As Integer = p
                    While p < s.Length AndAlso Not IsDelim(s(p))
                        p += 1
                    End While
                    Return New PdfName With {.Value = Regex.Replace(s.Substring(st, p - st), "#([0-9A-Fa-f]{2})", Function(m) ChrW(Convert.ToInt32(m.Groups(1).Value, 16)))}
                Case "("c
                    Return ReadLiteral()
                Case "["c
                    p += 1
                    Dim list As New List(Of Object)
                    Do
                        SkipSpace()
                        If p >= s.Length Then Exit Do
                        If s(p) = "]"c Then p += 1 : Exit Do
                        list.Add(ReadValue())
                    Loop
                    Return FoldRefs(list)
                Case "<"c
                    If p + 1 < s.Length AndAlso s(p + 1) = "<"c Then
                        p += 2
                        Dim items As New List(Of Object)
                        Do
                            SkipSpace()
                            If p >= s.Length Then Exit Do
                            If s(p) = ">"c Then p += 2 : Exit Do
                            items.Add(ReadValue())
                        Loop
                        items = FoldRefs(items)
                        Dim d As New Dictionary(Of String, Object)
                        For i As Integer = 0 To items.Count - 2 Step 2
                            d(items(i).ToString()) = items(i + 1)
                        Next
                        If inObject Then
                            Dim save As Integer = p
                            SkipSpace()
                            If String.CompareOrdinal(s, p, "stream", 0, 6) = 0 Then Return ReadStream(d)
                            p = save
                        End If
                        Return d
                    End If
                    Dim e As Integer = s.IndexOf(">"c, p)
                    If e < 0 Then e = s.Length
                    Dim hex As String = Regex.Replace(s.Substring(p + 1, e - p - 1), "[^0-9A-Fa-f]", "")
                    p = e + 1
                    If hex.Length Mod 2 = 1 Then hex &= "0"
                    Dim sb As New StringBuilder
                    For i As Integer = 0 To hex.Length - 2 Step 2
                        sb.Append(ChrW(Convert.ToInt32(hex.Substring(i, 2), 16)))
                    Next
                    Return sb.ToString()
                Case "]"c, ">"c, ")"c, "{"c, "}"c
                    p += 1
                    Return New PdfOperator With {.Value = c}
            End Select
            Dim start As Integer = p
            While p < s.Length AndAlso Not IsDelim(s(p))
                p += 1
            End While
            Dim word As String = s.Substring(start, p - start)
            Dim num As Double
            If Double.TryParse(word, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, num) Then Return num
            If word = "true" OrElse word = "false" Then Return word = "true"
            If word = "R" Then Return New PdfOperator With {.Value = "R"}
            Return New PdfOperator With {.Value = word}
        End Function

        ' "n g R" inside arrays and dictionaries becomes a PdfRef.
        Private Shared Function FoldRefs(items As List(Of Object)) As List(Of Object)
            Dim res As New List(Of Object)
            For Each it As Object In items
                Dim op As PdfOperator = TryCast(it, PdfOperator)
                If op IsNot Nothing AndAlso op.Value = "R" AndAlso res.Count >= 2 AndAlso TypeOf res(res.Count - 1) Is Double AndAlso TypeOf res(res.Count - 2) Is Double Then
                    Dim num As Integer = CInt(res(res.Count - 2))
                    res.RemoveRange(res.Count - 2, 2)
                    res.Add(New PdfRef With {.Num = num})
                Else
                    res.Add(it)
                End If
            Next
            Return res
        End Function

        Private Function ReadStream(d As Dictionary(Of String, Object)) As PdfStream
            p += 6
            If p < s.Length AndAlso s(p) = vbCr Then p += 1
            If p < s.Length AndAlso s(p) = vbLf Then p += 1
            Dim len As Object = Nothing
            d.TryGetValue("Length", len)
            Dim n As Integer = If(TypeOf len Is Double, CInt(len), -1)
            Dim e As Integer = s.IndexOf("endstream", p, StringComparison.Ordinal)
            If e < 0 Then e = s.Length
            If n < 0 OrElse p + n > s.Length OrElse s.IndexOf("endstream", p + n, StringComparison.Ordinal) < 0 Then
                n = e - p
                If n > 0 AndAlso s(p + n - 1) = vbLf Then n -= 1
                If n > 0 AndAlso s(p + n - 1) = vbCr Then n -= 1
            End If
            Dim data(n - 1) As Byte
            For i As Integer = 0 To n - 1
                data(i) = CByte(AscW(s(p + i)) And &HFF)
            Next
            p = s.IndexOf("endstream", p + n, StringComparison.Ordinal) + 9
            Return New PdfStream With {.Dict = d, .Data = data}
        End Function

        ' A literal string: balanced parentheses, \n \r \t \b \f \( \) \\, octal \ddd, and a backslash at a line end.
        Private Function ReadLiteral() As String
            p += 1
            Dim sb As New StringBuilder, depth As Integer = 1
            While p < s.Length
                Dim c As Char = s(p)
                p += 1
                If c = "\"c AndAlso p < s.Length Then
                    Dim e As Char = s(p)
                    p += 1
                    Select Case e
                        Case "n"c : sb.Append(vbLf)
                        Case "r"c : sb.Append(vbCr)
                        Case "t"c : sb.Append(vbTab)
                        Case "b"c : sb.Append(vbBack)
                        Case "f"c : sb.Append(vbFormFeed)
                        Case "0"c To "7"c
                            Dim oct As String = e
                            While oct.Length < 3 AndAlso p < s.Length AndAlso s(p) >= "0"c AndAlso s(p) <= "7"c
                                oct &= s(p)
                                p += 1
                            End While
                            sb.Append(ChrW(Convert.ToInt32(oct, 8) And &HFF))
                        Case vbCr(0)
                            If p < s.Length AndAlso s(p) = vbLf Then p += 1
                        Case vbLf(0)
                        Case Else : sb.Append(e)
                    End Select
                ElseIf c = "("c Then
                    depth += 1
                    sb.Append(c)
                ElseIf c = ")"c Then
                    depth -= 1
                    If depth = 0 Then Exit While
                    sb.Append(c)
                Else
                    sb.Append(c)
                End If
            End While
            Return sb.ToString()
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraPdfViewer
    Public Class PdfViewer
        Inherits Control

        Private _pages As New List(Of PdfPage)

        Public ReadOnly Property PageCount As Integer
            Get
                Return _pages.Count
            End Get
        End Property

        Public Sub LoadDocument(path As String)
            _pages = PdfReader.ReadPages(path)
        End Sub

        Public Sub CloseDocument()
            _pages = New List(Of PdfPage)
        End Sub

        ' In inches; pageNumber from 1.
        Public Function GetPageSize(pageNumber As Integer) As SizeF
            Dim pg As PdfPage = _pages(pageNumber - 1)
            Return New SizeF(CSng(pg.WidthPt / 72), CSng(pg.HeightPt / 72))
        End Function

        ' The page on white, scaled so that its larger side is largestEdgeLength pixels, its text runs in black.
        Public Function CreateBitmap(pageNumber As Integer, largestEdgeLength As Integer) As Bitmap
            Dim pg As PdfPage = _pages(pageNumber - 1)
            Dim sc As Double = largestEdgeLength / Math.Max(pg.WidthPt, pg.HeightPt)
            Dim bmp As New Bitmap(Math.Max(1, CInt(pg.WidthPt * sc)), Math.Max(1, CInt(pg.HeightPt * sc)))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                For Each run As PdfTextRun In pg.Runs
                    Dim px As Single = CSng(Math.Max(1, run.Size * sc))
                    Using f As New Font(FontFamily.GenericSansSerif, px, GraphicsUnit.Pixel)
                        Dim ascent As Single = px * f.FontFamily.GetCellAscent(FontStyle.Regular) / f.FontFamily.GetEmHeight(FontStyle.Regular)
                        g.DrawString(run.Text, f, Brushes.Black, CSng(run.X * sc), CSng((pg.HeightPt - run.Y) * sc) - ascent, StringFormat.GenericTypographic)
                    End Using
                Next
            End Using
            Return bmp
        End Function
    End Class
End Namespace
