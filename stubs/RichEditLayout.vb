' Stand-in for the DevExpress XtraRichEdit page layout (API.Layout) and its PDF export (XtraPrinting.PdfExportOptions):
' a renderer's work, kept plain. Pages are cut from the document model by this rule:
'   - the document starts a page, and so does every section after the first (but a "continuous" one), every
'     paragraph marked "page break before", and every explicit page break (Chr(12): the page ends just after it);
'   - otherwise a page holds LinesPerPage (48) lines; a paragraph takes one line per CharsPerLine (90) characters of
'     its text (at least one line, an empty paragraph too; a line break starts a line; a picture takes no
'     room); a paragraph that does not fit is cut at a line boundary and goes on at the top of the next page;
'   - GetPage(i).MainContentRange (i from 0) spans the positions from the page's first character up to the
'     next page's first one (the last page up to the end of the document).
' The PDF export writes one page per layout page at its section's page size (A4 when unknown), each line as
' plain text (a paragraph's first line led by its list number, which the rule does not count) in Helvetica (WinAnsiEncoding), DocumentOptions.Author in the Info dictionary; streams are never
' compressed (Compressed is accepted, the output is plain either way): BT /F1 10 Tf x y Td (text) Tj ET a line.
Imports DevExpress.XtraRichEdit.API.Native

Namespace DevExpress.XtraPrinting
    Public Class PdfExportOptions
        Public Property Compressed As Boolean = True
        Public ReadOnly Property DocumentOptions As New PdfDocumentOptions
    End Class

    Public Class PdfDocumentOptions
        Public Property Author As String = ""
    End Class
End Namespace

Namespace DevExpress.XtraRichEdit.API.Layout
    Public Class FixedRange
        Public ReadOnly Property Start As Integer
        Public ReadOnly Property Length As Integer
        Friend Sub New(start As Integer, length As Integer)
            Me.Start = start : Me.Length = length
        End Sub
    End Class

    Public Class LayoutPage
        Public ReadOnly Property MainContentRange As FixedRange
        Friend Lines As New List(Of String)
        Friend WidthPt As Single = 595.28F, HeightPt As Single = 841.89F
        Friend Sub New(start As Integer)
            MainContentRange = New FixedRange(start, 0)
        End Sub
        Friend Sub Close(endPos As Integer)
            _MainContentRange = New FixedRange(MainContentRange.Start, endPos - MainContentRange.Start)
        End Sub
    End Class

    ' The page layout of a document, computed afresh from the model at each call.
    Public Class DocumentLayout
        Friend Const LinesPerPage As Integer = 48, CharsPerLine As Integer = 90
        Private ReadOnly doc As Document
        Friend Sub New(document As Document)
            doc = document
        End Sub

        Public Function GetPage(pageIndex As Integer) As LayoutPage
            Return LayoutPages(doc)(pageIndex)
        End Function

        ' The rule at the top of this file, on the model's characters (one a position, a paragraph mark as vbCr).
        Friend Shared Function LayoutPages(doc As Document) As List(Of LayoutPage)
            Dim text As String = RichEditLayoutModel.PositionText(doc)
            Dim secs As List(Of Tuple(Of Integer, SectionData)) = doc.SectionList()
            Dim breaks As New HashSet(Of Integer)
            For Each t In secs.Skip(1)
                If t.Item2.BreakType <> "continuous" Then breaks.Add(t.Item1)
            Next
            For Each m In doc.MarkList()
                If m.P.PageBreakBefore Then breaks.Add(doc.ParaStart(m.PIdx))
            Next
            Dim pages As New List(Of LayoutPage)
            Dim line As New StringBuilder   ' the line as drawn: a paragraph's first line begins with its list number
            Dim count As Integer            ' the line's characters, as the rule counts them
            Dim newPage = Sub(at As Integer)
                              If pages.Count > 0 Then pages.Last.Close(at)
                              Dim pg As New LayoutPage(at)
                              Dim sd As SectionData = secs.Last(Function(t) t.Item1 <= at).Item2
                              If sd.PageW > 0 AndAlso sd.PageH > 0 Then pg.WidthPt = sd.PageW / 20.0F : pg.HeightPt = sd.PageH / 20.0F
                              pages.Add(pg)
                          End Sub
            ' Ends the line; the page ends too when full or broken, unless nothing follows.
            Dim endLine = Sub(nextPos As Integer, breakPage As Boolean)
                              pages.Last.Lines.Add(line.ToString()) : line.Clear() : count = 0
                              If (breakPage OrElse pages.Last.Lines.Count >= LinesPerPage) AndAlso nextPos < text.Length Then newPage(nextPos)
                          End Sub
            newPage(0)
            For pos As Integer = 0 To text.Length - 1
                If breaks.Contains(pos) AndAlso pages.Last.Lines.Count > 0 Then newPage(pos)
                Dim c As Char = text(pos)
                If pos = 0 OrElse text(pos - 1) = vbCr Then line.Append(doc.ListText(doc.MarkList()(doc.ParaIndexAt(pos))).Replace(vbTab, " "))
                If c = ChrW(12) Then
                    endLine(pos + 1, True)
                ElseIf c = vbCr OrElse c = ChrW(11) Then
                    endLine(pos + 1, False)
                ElseIf c <> ChrW(&HFFFC) Then
                    line.Append(c) : count += 1
                    If count >= CharsPerLine AndAlso pos + 1 < text.Length AndAlso text(pos + 1) <> vbCr Then endLine(pos + 1, False)
                End If
            Next
            If line.Length > 0 Then pages.Last.Lines.Add(line.ToString())
            pages.Last.Close(text.Length)
            Return pages
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraRichEdit
    ' The PDF export of the layout pages.
    Friend Module RichEditPdfExport
        Private Const FontSize As Integer = 10, Leading As Single = 14, Margin As Single = 56

        ' What RichEditDocumentServer.ExportToPdf calls.
        Friend Sub ExportToPdf(doc As API.Native.Document, stream As Stream, options As XtraPrinting.PdfExportOptions)
            WritePdf(stream, API.Layout.DocumentLayout.LayoutPages(doc), If(options?.DocumentOptions.Author, ""))
        End Sub

        Friend Sub WritePdf(stream As Stream, pages As List(Of API.Layout.LayoutPage), author As String)
            Dim ms As New MemoryStream
            Dim offsets As New List(Of Long)
            Dim put = Sub(s As String)
                          Dim b As Byte() = ToWinAnsi(s)
                          ms.Write(b, 0, b.Length)
                      End Sub
            Dim obj = Sub(body As String)
                          offsets.Add(ms.Position)
                          put(offsets.Count & " 0 obj" & vbLf & body & vbLf & "endobj" & vbLf)
                      End Sub
            put("%PDF-1.4" & vbLf & "%" & ChrW(&HE2) & ChrW(&HE3) & ChrW(&HCF) & ChrW(&HD3) & vbLf)
            ' 1 catalog, 2 pages, 3 font, 4 info, then a page object and its content stream per page.
            Dim kids As New StringBuilder
            For i As Integer = 0 To pages.Count - 1
                kids.Append(5 + 2 * i & " 0 R ")
            Next
            obj("<< /Type /Catalog /Pages 2 0 R >>")
            obj("<< /Type /Pages /Kids [" & kids.ToString().Trim() & "] /Count " & pages.Count & " >>")
            obj("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
            obj("<< /Author (" & PdfString(author) & ") /Producer (DevExpressStub plain PDF export) /CreationDate (D:" &
                DateTime.UtcNow.ToString("yyyyMMddHHmmss") & "Z) >>")
            Dim inv = Globalization.CultureInfo.InvariantCulture
            For i As Integer = 0 To pages.Count - 1
                Dim p = pages(i)
                Dim content As New StringBuilder
                Dim y As Single = p.HeightPt - Margin - FontSize
                For Each l In p.Lines
                    If l.Length > 0 Then
                        content.Append("BT /F1 " & FontSize & " Tf " & Margin.ToString("0.##", inv) & " " & y.ToString("0.##", inv) &
                                       " Td (" & PdfString(l) & ") Tj ET" & vbLf)
                    End If
                    y -= Leading
                Next
                obj("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & p.WidthPt.ToString("0.##", inv) & " " & p.HeightPt.ToString("0.##", inv) &
                    "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & 6 + 2 * i & " 0 R >>")
                Dim data As String = content.ToString()
                obj("<< /Length " & ToWinAnsi(data).Length & " >>" & vbLf & "stream" & vbLf & data & "endstream")
            Next
            Dim xref As Long = ms.Position
            put("xref" & vbLf & "0 " & offsets.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                put(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            put("trailer" & vbLf & "<< /Size " & offsets.Count + 1 & " /Root 1 0 R /Info 4 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            ms.Position = 0
            ms.CopyTo(stream)
        End Sub

        ' A literal string: \ ( ) escaped, control characters dropped, other characters as WinAnsi bytes.
        Private Function PdfString(s As String) As String
            Dim sb As New StringBuilder
            For Each c As Char In s
                If c = "\"c OrElse c = "("c OrElse c = ")"c Then
                    sb.Append("\"c).Append(c)
                ElseIf AscW(c) >= 32 Then
                    sb.Append(c)
                ElseIf c = vbTab Then
                    sb.Append("    ")
                End If
            Next
            Return sb.ToString()
        End Function

        ' Windows-1252: the characters 0x80-0x9F that differ from Latin-1 (0 = unused). Shared with the RTF reader and writer.
        Friend ReadOnly Cp1252High As Integer() = {&H20AC, 0, &H201A, &H192, &H201E, &H2026, &H2020, &H2021, &H2C6, &H2030, &H160, &H2039, &H152, 0, &H17D, 0,
                                                  0, &H2018, &H2019, &H201C, &H201D, &H2022, &H2013, &H2014, &H2DC, &H2122, &H161, &H203A, &H153, 0, &H17E, &H178}

        Friend Function Cp1252ToChar(b As Integer) As Char
            If b >= &H80 AndAlso b < &HA0 AndAlso Cp1252High(b - &H80) <> 0 Then Return ChrW(Cp1252High(b - &H80))
            Return ChrW(b)
        End Function

        ' The Windows-1252 byte of a character, or -1 when it has none.
        Friend Function CharToCp1252(c As Char) As Integer
            Dim u As Integer = AscW(c)
            If u < &H80 OrElse (u >= &HA0 AndAlso u < &H100) Then Return u
            Dim i As Integer = Array.IndexOf(Cp1252High, u)
            Return If(i >= 0, &H80 + i, -1)
        End Function

        Friend Function ToWinAnsi(s As String) As Byte()
            Dim b(s.Length - 1) As Byte
            For i As Integer = 0 To s.Length - 1
                Dim v As Integer = CharToCp1252(s(i))
                b(i) = CByte(If(v < 0, AscW("?"c), v))
            Next
            Return b
        End Function
    End Module
End Namespace
