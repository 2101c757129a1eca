' Stand-in for DevExpress XtraRichEdit's .docx import and export: the package and its parts through
' DocumentFormat.OpenXml, each part's XML read with System.Xml.Linq into the model of RichEditModel.vb and
' written back from it. What the model holds round-trips: paragraphs, text, styles and list numbering (kept as
' read when the document came from a .docx), character formatting, fields, comments, tables, bookmarks,
' pictures, sections with their headers and footers.
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml

Namespace DevExpress.XtraRichEdit.API.Native

    Friend Module DocxIo
        Private ReadOnly W As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
        Private ReadOnly R As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Private ReadOnly A As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
        Private ReadOnly WP As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"
        Private ReadOnly V As XNamespace = "urn:schemas-microsoft-com:vml"
        Private Const NS As String = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"" " &
            "xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"" " &
            "xmlns:wp=""http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"" " &
            "xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"" " &
            "xmlns:pic=""http://schemas.openxmlformats.org/drawingml/2006/picture"" " &
            "xmlns:v=""urn:schemas-microsoft-com:vml"" xmlns:o=""urn:schemas-microsoft-com:office:office"" " &
            "xmlns:w14=""http://schemas.microsoft.com/office/word/2010/wordml"" " &
            "xmlns:mc=""http://schemas.openxmlformats.org/markup-compatibility/2006"" mc:Ignorable=""w14"""

        ' ---------------- reading ----------------
        Private Class Ctx
            Public Doc As SubDocument
            Public Part As OpenXmlPart
            Public Main As MainDocumentPart
            Public Cell As TableCell
            Public Fields As New List(Of Object())      ' {code As String, resultStart As Integer (-1 = in code)}
            Public Bm As New Dictionary(Of String, Tuple(Of String, Integer))
            Public CmStart As New Dictionary(Of String, Integer)
            Public CmEnd As New Dictionary(Of String, Integer)
            Public CmRef As New Dictionary(Of String, Integer)
            Public LastFmt As CharFmt
            Public ReadOnly Property Pos As Integer
                Get
                    Return Doc.Chars.Count
                End Get
            End Property
            Public ReadOnly Property InCode As Boolean
                Get
                    Return Fields.Any(Function(f) CInt(f(1)) < 0)
                End Get
            End Property
        End Class

        Private Function LoadXml(part As OpenXmlPart) As XElement
            Using s = part.GetStream(FileMode.Open, FileAccess.Read)
                Return XDocument.Load(s, LoadOptions.PreserveWhitespace).Root
            End Using
        End Function

        Private Function RawText(part As OpenXmlPart) As String
            Using s = part.GetStream(FileMode.Open, FileAccess.Read), rd As New StreamReader(s)
                Return rd.ReadToEnd()
            End Using
        End Function

        Private Function Att(el As XElement, name As String) As String
            If el Is Nothing Then Return Nothing
            Dim a As XAttribute = el.Attribute(W + name)
            Return If(a Is Nothing, Nothing, a.Value)
        End Function

        Private Function Val(el As XElement, child As String) As String
            If el Is Nothing Then Return Nothing
            Return Att(el.Element(W + child), "val")
        End Function

        Private Function OnOff(el As XElement, child As String) As Boolean
            If el Is Nothing Then Return False
            Dim c As XElement = el.Element(W + child)
            If c Is Nothing Then Return False
            Dim v As String = Att(c, "val")
            Return v Is Nothing OrElse Not (v = "0" OrElse v = "false" OrElse v = "off")
        End Function

        Private Function Int(s As String) As Integer?
            Dim d As Double
            If s IsNot Nothing AndAlso Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return CInt(d)
            Return Nothing
        End Function

        Private Function HexColor(s As String) As Color
            If s Is Nothing OrElse s = "auto" OrElse s.Length <> 6 Then Return Color.Empty
            Try
                Return Color.FromArgb(Convert.ToInt32(s, 16) Or &HFF000000)
            Catch
                Return Color.Empty
            End Try
        End Function

        Private Function HighlightColor(s As String) As Color
            Select Case s
                Case Nothing, "none" : Return Color.Empty
                Case "darkYellow" : Return Color.Olive
                Case "darkGray" : Return Color.Gray
                Case "lightGray" : Return Color.LightGray
                Case Else
                    Dim c As Color = Color.FromName(s)
                    Return If(c.IsKnownColor, Color.FromArgb(c.ToArgb()), Color.Yellow)
            End Select
        End Function

        Friend Function ParseRPr(rPr As XElement) As CharFmt
            Dim f As New CharFmt
            If rPr Is Nothing Then Return f
            f.Style = Val(rPr, "rStyle")
            Dim fonts As XElement = rPr.Element(W + "rFonts")
            If fonts IsNot Nothing Then f.Font = If(Att(fonts, "ascii"), Att(fonts, "hAnsi"))
            f.B = OnOff(rPr, "b") : f.I = OnOff(rPr, "i") : f.S = OnOff(rPr, "strike")
            Dim u As String = Val(rPr, "u")
            f.U = rPr.Element(W + "u") IsNot Nothing AndAlso u <> "none"
            f.Fore = HexColor(Val(rPr, "color"))
            Dim sz As Integer? = Int(Val(rPr, "sz"))
            If sz.HasValue Then f.Size = sz.Value / 2.0F
            f.Back = HighlightColor(Val(rPr, "highlight"))
            Dim shd As XElement = rPr.Element(W + "shd")
            If shd IsNot Nothing AndAlso Not HexColor(Att(shd, "fill")).IsEmpty Then f.Back = HexColor(Att(shd, "fill"))
            f.VAlign = Val(rPr, "vertAlign")
            If f.VAlign = "baseline" Then f.VAlign = Nothing
            Return f
        End Function

        Friend Function ParsePPr(pPr As XElement) As ParaFmt
            Dim p As New ParaFmt
            If pPr Is Nothing Then Return p
            p.Style = Val(pPr, "pStyle")
            Dim num As XElement = pPr.Element(W + "numPr")
            If num IsNot Nothing Then
                p.NumId = If(Int(Val(num, "numId")), -1)
                p.Ilvl = If(Int(Val(num, "ilvl")), -1)
            End If
            Dim jc As String = Val(pPr, "jc")
            p.Align = If(jc = "start", "left", If(jc = "end", "right", jc))
            Dim ind As XElement = pPr.Element(W + "ind")
            If ind IsNot Nothing Then
                p.IndL = Int(If(Att(ind, "left"), Att(ind, "start")))
                p.IndR = Int(If(Att(ind, "right"), Att(ind, "end")))
                p.IndFirst = Int(Att(ind, "firstLine"))
                If Att(ind, "hanging") IsNot Nothing Then p.IndFirst = -Int(Att(ind, "hanging"))
            End If
            Dim sp As XElement = pPr.Element(W + "spacing")
            If sp IsNot Nothing Then p.SpBefore = Int(Att(sp, "before")) : p.SpAfter = Int(Att(sp, "after"))
            p.PageBreakBefore = OnOff(pPr, "pageBreakBefore")
            Return p
        End Function

        Private Function ParseLevel(l As XElement) As NumLevel
            Dim lv As New NumLevel With {.Start = If(Int(Val(l, "start")), 0), .Fmt = If(Val(l, "numFmt"), "decimal"),
                .Text = If(Val(l, "lvlText"), ""), .Suff = If(Val(l, "suff"), "tab"), .PStyle = Val(l, "pStyle"),
                .IsLgl = OnOff(l, "isLgl"), .Restart = If(Int(Val(l, "lvlRestart")), -1)}
            Dim pf As ParaFmt = ParsePPr(l.Element(W + "pPr"))
            lv.IndL = pf.IndL
            If pf.IndFirst.HasValue AndAlso pf.IndFirst.Value < 0 Then lv.Hanging = -pf.IndFirst.Value
            Return lv
        End Function

        Friend Sub Read(doc As Document, stream As Stream)
            Using wd As WordprocessingDocument = WordprocessingDocument.Open(stream, False)
                Dim main As MainDocumentPart = wd.MainDocumentPart
                If main.StyleDefinitionsPart IsNot Nothing Then
                    ReadStyles(doc, LoadXml(main.StyleDefinitionsPart))
                    doc.RawParts("styles") = RawText(main.StyleDefinitionsPart)
                End If
                If main.NumberingDefinitionsPart IsNot Nothing Then
                    ReadNumbering(doc, LoadXml(main.NumberingDefinitionsPart))
                    doc.RawParts("numbering") = RawText(main.NumberingDefinitionsPart)
                End If
                If main.ThemePart IsNot Nothing Then doc.RawParts("theme") = RawText(main.ThemePart)
                If main.FontTablePart IsNot Nothing AndAlso main.FontTablePart.Parts.Count() = 0 Then doc.RawParts("fontTable") = RawText(main.FontTablePart)
                Dim c As New Ctx With {.Doc = doc, .Part = main, .Main = main}
                Dim body As XElement = LoadXml(main).Element(W + "body")
                ReadBlocks(c, body)
                Dim sect As XElement = body.Element(W + "sectPr")
                If sect IsNot Nothing Then doc.LastSect = ReadSect(c, sect)
                doc.EnsureEndMark()
                ' comments: their ranges from the body's markers, their text from the comments part
                If main.WordprocessingCommentsPart IsNot Nothing Then
                    For Each ce In LoadXml(main.WordprocessingCommentsPart).Elements(W + "comment")
                        Dim id As String = Att(ce, "id")
                        Dim s As Integer = -1, e As Integer = -1
                        If c.CmStart.ContainsKey(id) Then s = c.CmStart(id)
                        If c.CmEnd.ContainsKey(id) Then e = c.CmEnd(id)
                        If s < 0 AndAlso c.CmRef.ContainsKey(id) Then s = c.CmRef(id)
                        If s < 0 Then Continue For
                        If e < s Then e = s
                        Dim cm As New Comment(doc.Rng(s, e)) With {.Author = If(Att(ce, "author"), "")}
                        Dim d As DateTime
                        If DateTime.TryParse(Att(ce, "date"), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.RoundtripKind, d) Then cm.Date = d
                        cm.Text = String.Join(vbLf, ce.Elements(W + "p").Select(Function(p) String.Concat(p.Descendants(W + "t").Select(Function(t) t.Value))))
                        doc.CommentList.Add(cm)
                    Next
                End If
            End Using
        End Sub

        Private Sub ReadStyles(doc As Document, root As XElement)
            Dim dd As XElement = root.Element(W + "docDefaults")
            If dd IsNot Nothing Then
                Dim rp As XElement = dd.Element(W + "rPrDefault")
                Dim f As CharFmt = ParseRPr(If(rp Is Nothing, Nothing, rp.Element(W + "rPr")))
                If f.Font IsNot Nothing Then doc.DefaultChar.Font = f.Font
                If f.Size > 0 Then doc.DefaultChar.Size = f.Size
            End If
            Dim read As New List(Of StyleDef)
            For Each s In root.Elements(W + "style")
                Dim d As New StyleDef With {.Id = Att(s, "styleId"), .Kind = If(Att(s, "type"), "paragraph"), .Name = If(Val(s, "name"), Att(s, "styleId")),
                    .BasedOn = Val(s, "basedOn"), .IsDefault = Att(s, "default") = "1" OrElse Att(s, "default") = "true",
                    .C = ParseRPr(s.Element(W + "rPr")), .P = ParsePPr(s.Element(W + "pPr"))}
                d.NumId = d.P.NumId : d.Ilvl = d.P.Ilvl
                d.P.NumId = -1 : d.P.Ilvl = -1
                read.Add(d)
            Next
            For Each kind In {"paragraph", "character"}
                If Not read.Any(Function(s) s.Kind = kind AndAlso s.IsDefault) Then read.Add(doc.Styles.First(Function(s) s.Kind = kind))
            Next
            doc.Styles.Clear()
            doc.Styles.AddRange(read)
        End Sub

        Private Sub ReadNumbering(doc As Document, root As XElement)
            For Each an In root.Elements(W + "abstractNum")
                Dim a As New AbsNum With {.Id = If(Int(Att(an, "abstractNumId")), 0), .StyleLink = Val(an, "numStyleLink")}
                For Each l In an.Elements(W + "lvl")
                    Dim k As Integer = If(Int(Att(l, "ilvl")), 0)
                    If k >= 0 AndAlso k <= 8 Then a.Levels(k) = ParseLevel(l)
                Next
                doc.AbsNums(a.Id) = a
            Next
            For Each n In root.Elements(W + "num")
                Dim d As New NumDef With {.Id = If(Int(Att(n, "numId")), 0), .AbsId = If(Int(Val(n, "abstractNumId")), 0)}
                For Each o In n.Elements(W + "lvlOverride")
                    Dim k As Integer = If(Int(Att(o, "ilvl")), 0)
                    Dim so As Integer? = Int(Val(o, "startOverride"))
                    If so.HasValue Then d.StartOverride(k) = so.Value
                    If o.Element(W + "lvl") IsNot Nothing Then d.LevelOverride(k) = ParseLevel(o.Element(W + "lvl"))
                Next
                doc.Nums(d.Id) = d
            Next
        End Sub

        Private Function ReadSect(c As Ctx, s As XElement) As SectionData
            Dim d As New SectionData
            For Each kind In {"headerReference", "footerReference"}
                For Each hr In s.Elements(W + kind)
                    Dim id As String = hr.Attribute(R + "id")?.Value
                    Dim part As OpenXmlPart = Nothing
                    Try
                        part = c.Main.GetPartById(id)
                    Catch
                    End Try
                    If part Is Nothing Then Continue For
                    Dim sd As New SubDocument(c.Doc.Owner)
                    sd.ClearContent()
                    ReadBlocks(New Ctx With {.Doc = sd, .Part = part, .Main = c.Main}, LoadXml(part))
                    If sd.Chars.Count = 0 OrElse Not sd.Chars(sd.Chars.Count - 1).IsMark Then sd.AppendMark(New ParaFmt, New CharFmt)
                    Dim t As String = If(Att(hr, "type"), "default")
                    If kind = "headerReference" Then d.Headers(t) = sd Else d.Footers(t) = sd
                Next
            Next
            Dim pg As XElement = s.Element(W + "pgSz")
            If pg IsNot Nothing Then
                d.PageW = If(Int(Att(pg, "w")), d.PageW) : d.PageH = If(Int(Att(pg, "h")), d.PageH)
                d.Landscape = Att(pg, "orient") = "landscape"
            End If
            Dim mg As XElement = s.Element(W + "pgMar")
            If mg IsNot Nothing Then
                d.MarT = If(Int(Att(mg, "top")), d.MarT) : d.MarB = If(Int(Att(mg, "bottom")), d.MarB)
                d.MarL = If(Int(Att(mg, "left")), d.MarL) : d.MarR = If(Int(Att(mg, "right")), d.MarR)
            End If
            d.TitlePg = OnOff(s, "titlePg")
            d.BreakType = Val(s, "type")
            Return d
        End Function

        Private Sub ReadBlocks(c As Ctx, container As XElement)
            If container Is Nothing Then Return
            For Each el In container.Elements()
                Select Case el.Name.LocalName
                    Case "p" : ReadPara(c, el)
                    Case "tbl" : ReadTable(c, el)
                    Case "sdt" : ReadBlocks(c, el.Element(W + "sdtContent"))
                    Case "customXml", "ins", "moveTo" : ReadBlocks(c, el)
                    Case "bookmarkStart", "bookmarkEnd", "commentRangeStart", "commentRangeEnd" : Marker(c, el)
                End Select
            Next
        End Sub

        Private Sub ReadTable(c As Ctx, tbl As XElement)
            Dim t As New TableDef With {.RawPr = tbl.Element(W + "tblPr")?.ToString(SaveOptions.DisableFormatting),
                                        .RawGrid = tbl.Element(W + "tblGrid")?.ToString(SaveOptions.DisableFormatting)}
            Dim nested As Boolean = c.Cell IsNot Nothing
            For Each tr In Inner(tbl, "tr")
                Dim row As New TableRow With {.Table = t, .RawPr = tr.Element(W + "trPr")?.ToString(SaveOptions.DisableFormatting)}
                For Each tc In Inner(tr, "tc")
                    If Not nested Then c.Cell = New TableCell With {.Row = row, .RawPr = tc.Element(W + "tcPr")?.ToString(SaveOptions.DisableFormatting)}
                    ReadBlocks(c, tc)
                Next
            Next
            If Not nested Then c.Cell = Nothing
        End Sub

        ' Rows of a table, cells of a row: also those wrapped in content controls or custom XML.
        Private Function Inner(el As XElement, name As String) As IEnumerable(Of XElement)
            Dim r As New List(Of XElement)
            For Each ch In el.Elements()
                Select Case ch.Name.LocalName
                    Case name : r.Add(ch)
                    Case "sdt" : If ch.Element(W + "sdtContent") IsNot Nothing Then r.AddRange(Inner(ch.Element(W + "sdtContent"), name))
                    Case "customXml" : r.AddRange(Inner(ch, name))
                End Select
            Next
            Return r
        End Function

        Private Sub ReadPara(c As Ctx, p As XElement)
            Dim pPr As XElement = p.Element(W + "pPr")
            Dim pf As ParaFmt = ParsePPr(pPr)
            pf.Cell = c.Cell
            ReadInline(c, p)
            Dim sect As XElement = If(pPr Is Nothing, Nothing, pPr.Element(W + "sectPr"))
            If sect IsNot Nothing AndAlso TypeOf c.Doc Is Document Then pf.Sect = ReadSect(c, sect)
            c.Doc.AppendMark(pf, ParseRPr(If(pPr Is Nothing, Nothing, pPr.Element(W + "rPr"))))
        End Sub

        Private Sub ReadInline(c As Ctx, container As XElement)
            For Each el In container.Elements()
                Select Case el.Name.LocalName
                    Case "r" : ReadRun(c, el)
                    Case "hyperlink", "smartTag", "customXml", "ins", "moveTo", "dir", "bdo" : ReadInline(c, el)
                    Case "sdt"
                        If el.Element(W + "sdtContent") IsNot Nothing Then ReadInline(c, el.Element(W + "sdtContent"))
                    Case "fldSimple"
                        Dim s As Integer = c.Pos
                        ReadInline(c, el)
                        c.Doc.FieldList.Add(New Field(Att(el, "instr"), c.Doc.Rng(s, c.Pos)))
                    Case "bookmarkStart", "bookmarkEnd", "commentRangeStart", "commentRangeEnd" : Marker(c, el)
                End Select
            Next
        End Sub

        Private Sub Marker(c As Ctx, el As XElement)
            Dim id As String = Att(el, "id")
            Select Case el.Name.LocalName
                Case "bookmarkStart" : c.Bm(id) = Tuple.Create(Att(el, "name"), c.Pos)
                Case "bookmarkEnd"
                    If c.Bm.ContainsKey(id) Then
                        c.Doc.BookmarkList.Items.Add(New Bookmark(c.Bm(id).Item1, c.Doc.Rng(c.Bm(id).Item2, c.Pos)))
                        c.Bm.Remove(id)
                    End If
                Case "commentRangeStart" : c.CmStart(id) = c.Pos
                Case "commentRangeEnd" : c.CmEnd(id) = c.Pos
            End Select
        End Sub

        Private Sub Add(c As Ctx, ch As Char, f As CharFmt)
            c.Doc.Chars.Add(New Ch(ch, f))
        End Sub

        Private Sub ReadRun(c As Ctx, r As XElement)
            Dim f As CharFmt = ParseRPr(r.Element(W + "rPr"))
            If f.Same(c.LastFmt) Then f = c.LastFmt Else c.LastFmt = f
            For Each el In r.Elements()
                Dim code As Boolean = c.InCode
                Select Case el.Name.LocalName
                    Case "t"
                        If Not code Then
                            For Each ch As Char In el.Value
                                Add(c, ch, f)
                            Next
                        End If
                    Case "tab" : If Not code Then Add(c, ChrW(9), f)
                    Case "br" : If Not code Then Add(c, If(Att(el, "type") = "page", ChrW(12), ChrW(11)), f)
                    Case "cr" : If Not code Then Add(c, ChrW(11), f)
                    Case "noBreakHyphen" : If Not code Then Add(c, "-"c, f)
                    Case "sym"
                        Dim h As String = Att(el, "char")
                        If Not code AndAlso h IsNot Nothing Then
                            Dim v As Integer = Convert.ToInt32(h, 16)
                            If v >= &HF000 Then v -= &HF000
                            Add(c, ChrW(v), f)
                        End If
                    Case "drawing", "pict", "object" : If Not code Then ReadPicture(c, el, f)
                    Case "fldChar"
                        Select Case Att(el, "fldCharType")
                            Case "begin" : c.Fields.Add(New Object() {"", -1})
                            Case "separate" : If c.Fields.Count > 0 Then c.Fields.Last()(1) = c.Pos
                            Case "end"
                                If c.Fields.Count > 0 Then
                                    Dim fd As Object() = c.Fields.Last()
                                    c.Fields.RemoveAt(c.Fields.Count - 1)
                                    Dim s As Integer = If(CInt(fd(1)) < 0, c.Pos, CInt(fd(1)))
                                    c.Doc.FieldList.Add(New Field(CStr(fd(0)).Trim(), c.Doc.Rng(s, c.Pos)))
                                End If
                        End Select
                    Case "instrText"
                        If c.Fields.Count > 0 AndAlso CInt(c.Fields.Last()(1)) < 0 Then c.Fields.Last()(0) = CStr(c.Fields.Last()(0)) & el.Value
                    Case "commentReference" : c.CmRef(Att(el, "id")) = c.Pos
                End Select
            Next
        End Sub

        Private Sub ReadPicture(c As Ctx, el As XElement, f As CharFmt)
            Dim rid As String = Nothing
            Dim cx As Long = 0, cy As Long = 0
            Dim blip As XElement = el.Descendants(A + "blip").FirstOrDefault()
            If blip IsNot Nothing Then
                rid = blip.Attribute(R + "embed")?.Value
                Dim ext As XElement = el.Descendants(WP + "extent").FirstOrDefault()
                If ext IsNot Nothing Then cx = CLng(ext.Attribute("cx").Value) : cy = CLng(ext.Attribute("cy").Value)
            Else
                Dim im As XElement = el.Descendants(V + "imagedata").FirstOrDefault()
                If im Is Nothing Then Return
                rid = im.Attribute(R + "id")?.Value
                Dim style As String = If(im.Parent.Attribute("style")?.Value, "")
                Dim mw = Text.RegularExpressions.Regex.Match(style, "width:\s*([\d.]+)pt"), mh = Text.RegularExpressions.Regex.Match(style, "height:\s*([\d.]+)pt")
                If mw.Success Then cx = CLng(Double.Parse(mw.Groups(1).Value, Globalization.CultureInfo.InvariantCulture) * 12700)
                If mh.Success Then cy = CLng(Double.Parse(mh.Groups(1).Value, Globalization.CultureInfo.InvariantCulture) * 12700)
            End If
            If rid Is Nothing Then Return
            Dim part As OpenXmlPart = Nothing
            Try
                part = c.Part.GetPartById(rid)
            Catch
                Return
            End Try
            Dim img As New ImageData With {.ContentType = part.ContentType, .Cx = cx, .Cy = cy}
            Using s = part.GetStream(FileMode.Open, FileAccess.Read), ms As New MemoryStream
                s.CopyTo(ms)
                img.Bytes = ms.ToArray()
            End Using
            If img.Cx <= 0 OrElse img.Cy <= 0 Then
                Try
                    Using bm As New Bitmap(New MemoryStream(img.Bytes))
                        img.Cx = bm.Width * 9525L : img.Cy = bm.Height * 9525L
                    End Using
                Catch
                    img.Cx = 914400 : img.Cy = 914400
                End Try
            End If
            c.Doc.Chars.Add(New Ch(ChrW(&HFFFC), f) With {.Img = img})
        End Sub

        ' ---------------- writing ----------------
        Private Function X(s As String) As String
            If s Is Nothing Then Return ""
            Dim sb As New StringBuilder(s.Length)
            For Each ch As Char In s
                Select Case ch
                    Case "&"c : sb.Append("&amp;")
                    Case "<"c : sb.Append("&lt;")
                    Case ">"c : sb.Append("&gt;")
                    Case """"c : sb.Append("&quot;")
                    Case Else
                        If AscW(ch) >= 32 OrElse ch = ChrW(9) Then sb.Append(ch)
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Function Hex(c As Color) As String
            Return c.R.ToString("X2") & c.G.ToString("X2") & c.B.ToString("X2")
        End Function

        Private Sub Feed(part As OpenXmlPart, xml As String)
            Using ms As New MemoryStream(Encoding.UTF8.GetBytes(xml))
                part.FeedData(ms)
            End Using
        End Sub

        Friend Function RPr(f As CharFmt) As String
            Dim sb As New StringBuilder
            If f.Style IsNot Nothing Then sb.Append("<w:rStyle w:val=""" & X(f.Style) & """/>")
            If f.Font IsNot Nothing Then sb.Append("<w:rFonts w:ascii=""" & X(f.Font) & """ w:hAnsi=""" & X(f.Font) & """ w:cs=""" & X(f.Font) & """/>")
            If f.B Then sb.Append("<w:b/>")
            If f.I Then sb.Append("<w:i/>")
            If f.S Then sb.Append("<w:strike/>")
            If Not f.Fore.IsEmpty Then sb.Append("<w:color w:val=""" & Hex(f.Fore) & """/>")
            If f.Size > 0 Then sb.Append("<w:sz w:val=""" & CInt(f.Size * 2) & """/><w:szCs w:val=""" & CInt(f.Size * 2) & """/>")
            If f.U Then sb.Append("<w:u w:val=""single""/>")
            If Not f.Back.IsEmpty Then sb.Append("<w:shd w:val=""clear"" w:color=""auto"" w:fill=""" & Hex(f.Back) & """/>")
            If f.VAlign IsNot Nothing Then sb.Append("<w:vertAlign w:val=""" & f.VAlign & """/>")
            Return If(sb.Length = 0, "", "<w:rPr>" & sb.ToString() & "</w:rPr>")
        End Function

        Private Function PPrInner(p As ParaFmt, withNum As Boolean) As String
            Dim sb As New StringBuilder
            If p.PageBreakBefore Then sb.Append("<w:pageBreakBefore/>")
            If withNum AndAlso (p.NumId >= 0 OrElse p.Ilvl >= 0) Then
                sb.Append("<w:numPr>")
                If p.Ilvl >= 0 Then sb.Append("<w:ilvl w:val=""" & p.Ilvl & """/>")
                If p.NumId >= 0 Then sb.Append("<w:numId w:val=""" & p.NumId & """/>")
                sb.Append("</w:numPr>")
            End If
            If p.SpBefore.HasValue OrElse p.SpAfter.HasValue Then
                sb.Append("<w:spacing" & If(p.SpBefore.HasValue, " w:before=""" & p.SpBefore & """", "") & If(p.SpAfter.HasValue, " w:after=""" & p.SpAfter & """", "") & "/>")
            End If
            If p.IndL.HasValue OrElse p.IndR.HasValue OrElse p.IndFirst.HasValue Then
                sb.Append("<w:ind" & If(p.IndL.HasValue, " w:left=""" & p.IndL & """", "") & If(p.IndR.HasValue, " w:right=""" & p.IndR & """", ""))
                If p.IndFirst.HasValue Then sb.Append(If(p.IndFirst.Value < 0, " w:hanging=""" & -p.IndFirst.Value & """", " w:firstLine=""" & p.IndFirst & """"))
                sb.Append("/>")
            End If
            If p.Align IsNot Nothing Then sb.Append("<w:jc w:val=""" & p.Align & """/>")
            Return sb.ToString()
        End Function

        Private Class WCtx
            Public Main As MainDocumentPart
            Public Part As OpenXmlPart
            Public Doc As Document
            Public NextId As Integer = 1
        End Class

        Friend Sub Write(doc As Document, stream As Stream)
            Using wd As WordprocessingDocument = WordprocessingDocument.Create(stream, WordprocessingDocumentType.Document)
                Dim main As MainDocumentPart = wd.AddMainDocumentPart()
                Feed(main.AddNewPart(Of StyleDefinitionsPart)(), If(doc.RawParts.ContainsKey("styles"), doc.RawParts("styles"), GenStyles(doc)))
                If doc.RawParts.ContainsKey("numbering") OrElse doc.Nums.Count > 0 Then
                    Feed(main.AddNewPart(Of NumberingDefinitionsPart)(), If(doc.RawParts.ContainsKey("numbering"), doc.RawParts("numbering"), GenNumbering(doc)))
                End If
                If doc.RawParts.ContainsKey("theme") Then Feed(main.AddNewPart(Of ThemePart)(), doc.RawParts("theme"))
                If doc.RawParts.ContainsKey("fontTable") Then Feed(main.AddNewPart(Of FontTablePart)(), doc.RawParts("fontTable"))
                Dim c As New WCtx With {.Main = main, .Part = main, .Doc = doc}
                Dim body As String = WriteContent(c, doc)
                Feed(main, "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><w:document " & NS & "><w:body>" & body & SectXml(c, doc.LastSect) & "</w:body></w:document>")
                If doc.CommentList.Count > 0 Then
                    Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><w:comments " & NS & ">")
                    For i As Integer = 0 To doc.CommentList.Count - 1
                        Dim cm As Comment = doc.CommentList(i)
                        sb.Append("<w:comment w:id=""" & i & """ w:author=""" & X(cm.Author) & """ w:date=""" & cm.Date.ToString("yyyy-MM-ddTHH:mm:ssZ", Globalization.CultureInfo.InvariantCulture) & """>")
                        For Each line In cm.Text.Split(ChrW(10))
                            sb.Append("<w:p><w:r><w:t xml:space=""preserve"">" & X(line) & "</w:t></w:r></w:p>")
                        Next
                        sb.Append("</w:comment>")
                    Next
                    Feed(main.AddNewPart(Of WordprocessingCommentsPart)(), sb.ToString() & "</w:comments>")
                End If
            End Using
        End Sub

        Private Function SectXml(c As WCtx, d As SectionData) As String
            Dim sb As New StringBuilder("<w:sectPr>")
            For Each pair In {Tuple.Create("header", d.Headers), Tuple.Create("footer", d.Footers)}
                For Each kv In pair.Item2
                    Dim part As OpenXmlPart
                    If pair.Item1 = "header" Then part = c.Main.AddNewPart(Of HeaderPart)() Else part = c.Main.AddNewPart(Of FooterPart)()
                    Dim sub1 As New WCtx With {.Main = c.Main, .Part = part, .Doc = c.Doc, .NextId = c.NextId}
                    Dim content As String = WriteContent(sub1, kv.Value)
                    c.NextId = sub1.NextId
                    Dim tag As String = If(pair.Item1 = "header", "hdr", "ftr")
                    Feed(part, "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><w:" & tag & " " & NS & ">" & content & "</w:" & tag & ">")
                    sb.Append("<w:" & pair.Item1 & "Reference w:type=""" & kv.Key & """ r:id=""" & c.Main.GetIdOfPart(part) & """/>")
                Next
            Next
            If d.BreakType IsNot Nothing Then sb.Append("<w:type w:val=""" & d.BreakType & """/>")
            sb.Append("<w:pgSz w:w=""" & d.PageW & """ w:h=""" & d.PageH & """" & If(d.Landscape, " w:orient=""landscape""", "") & "/>")
            sb.Append("<w:pgMar w:top=""" & d.MarT & """ w:right=""" & d.MarR & """ w:bottom=""" & d.MarB & """ w:left=""" & d.MarL & """ w:header=""708"" w:footer=""708"" w:gutter=""0""/>")
            If d.TitlePg Then sb.Append("<w:titlePg/>")
            Return sb.ToString() & "</w:sectPr>"
        End Function

        ' The body (or a header, a footer): paragraphs grouped into tables, runs, and at each position the
        ' bookmark, comment and field markers that start or end there.
        Private Function WriteContent(c As WCtx, sd As SubDocument) As String
            Dim n As Integer = sd.Chars.Count
            Dim starts As New Dictionary(Of Integer, List(Of Tuple(Of Integer, String)))
            Dim ends As New Dictionary(Of Integer, List(Of Tuple(Of Integer, String)))
            Dim addEv = Sub(d As Dictionary(Of Integer, List(Of Tuple(Of Integer, String))), p As Integer, key As Integer, xml As String)
                            If Not d.ContainsKey(p) Then d(p) = New List(Of Tuple(Of Integer, String))
                            d(p).Add(Tuple.Create(key, xml))
                        End Sub
            ' A span's start and end markers; an empty span (after clamping to the last mark) gets both at once.
            Dim span = Sub(r As DocumentRange, startXml As String, endXml As String)
                           Dim a As Integer = System.Math.Max(0, System.Math.Min(r.Start.Pos, n - 1)), b As Integer = System.Math.Max(0, System.Math.Min(r.End.Pos, n - 1))
                           If b <= a Then
                               addEv(starts, a, -a, startXml & endXml)
                           Else
                               addEv(starts, a, -b, startXml)
                               addEv(ends, b, -a, endXml)
                           End If
                       End Sub
            For Each bm In sd.BookmarkList.Items
                Dim id As Integer = c.NextId : c.NextId += 1
                span(bm.Range, "<w:bookmarkStart w:id=""" & id & """ w:name=""" & X(bm.Name) & """/>", "<w:bookmarkEnd w:id=""" & id & """/>")
            Next
            For Each f In sd.FieldList
                span(f.Range, "<w:r><w:fldChar w:fldCharType=""begin""/></w:r><w:r><w:instrText xml:space=""preserve""> " & X(f.Code) & " </w:instrText></w:r><w:r><w:fldChar w:fldCharType=""separate""/></w:r>",
                     "<w:r><w:fldChar w:fldCharType=""end""/></w:r>")
            Next
            If sd Is c.Doc Then
                For i As Integer = 0 To c.Doc.CommentList.Count - 1
                    span(c.Doc.CommentList(i).Range, "<w:commentRangeStart w:id=""" & i & """/>", "<w:commentRangeEnd w:id=""" & i & """/><w:r><w:commentReference w:id=""" & i & """/></w:r>")
                Next
            End If
            Dim gridCount As New Dictionary(Of TableDef, Integer)
            Dim rowCells As New Dictionary(Of TableRow, HashSet(Of TableCell))
            For Each m In sd.MarkList()
                If m.P.Cell Is Nothing Then Continue For
                If Not rowCells.ContainsKey(m.P.Cell.Row) Then rowCells(m.P.Cell.Row) = New HashSet(Of TableCell)
                rowCells(m.P.Cell.Row).Add(m.P.Cell)
                Dim t As TableDef = m.P.Cell.Row.Table
                gridCount(t) = System.Math.Max(If(gridCount.ContainsKey(t), gridCount(t), 0), rowCells(m.P.Cell.Row).Count)
            Next

            Dim sb As New StringBuilder
            Dim curT As TableDef = Nothing, curR As TableRow = Nothing, curC As TableCell = Nothing
            Dim closeTo = Sub(level As Integer)   ' 0 = close all, 1 = keep table, 2 = keep row
                              If curC IsNot Nothing AndAlso level < 3 Then sb.Append("</w:tc>") : curC = Nothing
                              If curR IsNot Nothing AndAlso level < 2 Then sb.Append("</w:tr>") : curR = Nothing
                              If curT IsNot Nothing AndAlso level < 1 Then sb.Append("</w:tbl>") : curT = Nothing
                          End Sub
            Dim ms = sd.MarkList()
            For pi As Integer = 0 To ms.Count - 1
                Dim m As Ch = ms(pi)
                Dim cell As TableCell = m.P.Cell
                If cell Is Nothing OrElse cell.Row.Table IsNot curT Then closeTo(0)
                If cell IsNot Nothing Then
                    If curT Is Nothing Then
                        curT = cell.Row.Table
                        sb.Append("<w:tbl>" & If(curT.RawPr, "<w:tblPr><w:tblW w:w=""0"" w:type=""auto""/><w:tblBorders><w:top w:val=""single"" w:sz=""4""/><w:left w:val=""single"" w:sz=""4""/><w:bottom w:val=""single"" w:sz=""4""/><w:right w:val=""single"" w:sz=""4""/><w:insideH w:val=""single"" w:sz=""4""/><w:insideV w:val=""single"" w:sz=""4""/></w:tblBorders></w:tblPr>"))
                        If curT.RawGrid IsNot Nothing Then
                            sb.Append(curT.RawGrid)
                        Else
                            sb.Append("<w:tblGrid>")
                            For k As Integer = 1 To gridCount(curT)
                                sb.Append("<w:gridCol w:w=""" & (9000 \ gridCount(curT)) & """/>")
                            Next
                            sb.Append("</w:tblGrid>")
                        End If
                    End If
                    If cell.Row IsNot curR Then closeTo(1) : curR = cell.Row : sb.Append("<w:tr>" & If(curR.RawPr, ""))
                    If cell IsNot curC Then closeTo(2) : curC = cell : sb.Append("<w:tc>" & If(cell.RawPr, ""))
                End If
                WritePara(c, sd, sb, pi, starts, ends)
            Next
            closeTo(0)
            Return sb.ToString()
        End Function

        Private Sub WritePara(c As WCtx, sd As SubDocument, sb As StringBuilder, pi As Integer,
                              starts As Dictionary(Of Integer, List(Of Tuple(Of Integer, String))), ends As Dictionary(Of Integer, List(Of Tuple(Of Integer, String))))
            Dim ms = sd.MarkList()
            Dim m As Ch = ms(pi)
            Dim s As Integer = sd.ParaStart(pi), e As Integer = m.Idx
            sb.Append("<w:p><w:pPr>")
            If m.P.Style IsNot Nothing Then sb.Append("<w:pStyle w:val=""" & X(m.P.Style) & """/>")
            sb.Append(PPrInner(m.P, True) & RPr(m.F))
            If m.P.Sect IsNot Nothing AndAlso m.P.Cell Is Nothing AndAlso pi < ms.Count - 1 Then sb.Append(SectXml(c, m.P.Sect))
            sb.Append("</w:pPr>")
            Dim runOpen As Boolean = False, runFmt As CharFmt = Nothing
            Dim text As New StringBuilder
            Dim flushText = Sub()
                                If text.Length > 0 Then sb.Append("<w:t xml:space=""preserve"">" & X(text.ToString()) & "</w:t>") : text.Clear()
                            End Sub
            Dim closeRun = Sub()
                               flushText()
                               If runOpen Then sb.Append("</w:r>") : runOpen = False
                           End Sub
            For k As Integer = s To e
                Dim evs As Boolean = ends.ContainsKey(k) OrElse starts.ContainsKey(k)
                If evs Then
                    closeRun()
                    If ends.ContainsKey(k) Then
                        For Each ev In ends(k).OrderBy(Function(t) t.Item1)
                            sb.Append(ev.Item2)
                        Next
                    End If
                    If starts.ContainsKey(k) Then
                        For Each ev In starts(k).OrderBy(Function(t) t.Item1)
                            sb.Append(ev.Item2)
                        Next
                    End If
                End If
                If k = e Then Exit For
                Dim ch As Ch = sd.Chars(k)
                If runOpen AndAlso Not (ch.F Is runFmt OrElse ch.F.Same(runFmt)) Then closeRun()
                If Not runOpen Then sb.Append("<w:r>" & RPr(ch.F)) : runOpen = True : runFmt = ch.F
                Select Case ch.C
                    Case ChrW(9) : flushText() : sb.Append("<w:tab/>")
                    Case ChrW(11) : flushText() : sb.Append("<w:br/>")
                    Case ChrW(12) : flushText() : sb.Append("<w:br w:type=""page""/>")
                    Case Else
                        If ch.Img IsNot Nothing Then
                            flushText()
                            sb.Append(DrawingXml(c, ch.Img))
                        Else
                            text.Append(ch.C)
                        End If
                End Select
            Next
            closeRun()
            sb.Append("</w:p>")
        End Sub

        Private Function DrawingXml(c As WCtx, img As ImageData) As String
            Dim ip As ImagePart
            Select Case c.Part.GetType().Name
                Case "HeaderPart" : ip = DirectCast(c.Part, HeaderPart).AddImagePart(img.ContentType)
                Case "FooterPart" : ip = DirectCast(c.Part, FooterPart).AddImagePart(img.ContentType)
                Case Else : ip = c.Main.AddImagePart(img.ContentType)
            End Select
            Using ms As New MemoryStream(img.Bytes)
                ip.FeedData(ms)
            End Using
            Dim rid As String = c.Part.GetIdOfPart(ip)
            Dim id As Integer = c.NextId : c.NextId += 1
            Return String.Format("<w:drawing><wp:inline distT=""0"" distB=""0"" distL=""0"" distR=""0""><wp:extent cx=""{0}"" cy=""{1}""/><wp:docPr id=""{2}"" name=""Image {2}""/>" &
                "<a:graphic><a:graphicData uri=""http://schemas.openxmlformats.org/drawingml/2006/picture""><pic:pic><pic:nvPicPr><pic:cNvPr id=""{2}"" name=""Image {2}""/><pic:cNvPicPr/></pic:nvPicPr>" &
                "<pic:blipFill><a:blip r:embed=""{3}""/><a:stretch><a:fillRect/></a:stretch></pic:blipFill><pic:spPr><a:xfrm><a:off x=""0"" y=""0""/><a:ext cx=""{0}"" cy=""{1}""/></a:xfrm>" &
                "<a:prstGeom prst=""rect""><a:avLst/></a:prstGeom></pic:spPr></pic:pic></a:graphicData></a:graphic></wp:inline></w:drawing>", img.Cx, img.Cy, id, rid)
        End Function

        ' Styles and numbering written from the model (documents that did not come from a .docx).
        Private Function GenStyles(doc As Document) As String
            Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><w:styles " & NS & "><w:docDefaults><w:rPrDefault>" &
                                        If(RPr(doc.DefaultChar) = "", "<w:rPr/>", RPr(doc.DefaultChar)) & "</w:rPrDefault><w:pPrDefault/></w:docDefaults>")
            For Each s In doc.Styles
                sb.Append("<w:style w:type=""" & s.Kind & """" & If(s.IsDefault, " w:default=""1""", "") & " w:styleId=""" & X(s.Id) & """><w:name w:val=""" & X(s.Name) & """/>")
                If s.BasedOn IsNot Nothing Then sb.Append("<w:basedOn w:val=""" & X(s.BasedOn) & """/>")
                If s.Kind = "paragraph" Then
                    Dim p As ParaFmt = s.P.Clone()
                    p.NumId = s.NumId : p.Ilvl = s.Ilvl
                    Dim inner As String = PPrInner(p, True)
                    If inner <> "" Then sb.Append("<w:pPr>" & inner & "</w:pPr>")
                End If
                If s.Kind = "paragraph" OrElse s.Kind = "character" Then sb.Append(RPr(s.C))
                sb.Append("</w:style>")
            Next
            Return sb.ToString() & "</w:styles>"
        End Function

        Private Function LevelXml(k As Integer, l As NumLevel) As String
            Dim sb As New StringBuilder("<w:lvl w:ilvl=""" & k & """><w:start w:val=""" & l.Start & """/><w:numFmt w:val=""" & l.Fmt & """/>")
            If l.Restart >= 0 Then sb.Append("<w:lvlRestart w:val=""" & l.Restart & """/>")
            If l.PStyle IsNot Nothing Then sb.Append("<w:pStyle w:val=""" & X(l.PStyle) & """/>")
            If l.IsLgl Then sb.Append("<w:isLgl/>")
            sb.Append("<w:suff w:val=""" & l.Suff & """/><w:lvlText w:val=""" & X(l.Text) & """/><w:lvlJc w:val=""left""/>")
            Dim indL As Integer = If(l.IndL, 360 * (k + 1)), hang As Integer = If(l.Hanging, 360)
            sb.Append("<w:pPr><w:ind w:left=""" & indL & """ w:hanging=""" & hang & """/></w:pPr></w:lvl>")
            Return sb.ToString()
        End Function

        Private Function GenNumbering(doc As Document) As String
            Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><w:numbering " & NS & ">")
            For Each ab As AbsNum In doc.AbsNums.Values
                sb.Append("<w:abstractNum w:abstractNumId=""" & ab.Id & """><w:multiLevelType w:val=""multilevel""/>")
                If ab.StyleLink IsNot Nothing Then sb.Append("<w:numStyleLink w:val=""" & X(ab.StyleLink) & """/>")
                For k As Integer = 0 To 8
                    If ab.Levels(k) IsNot Nothing Then sb.Append(LevelXml(k, ab.Levels(k)))
                Next
                sb.Append("</w:abstractNum>")
            Next
            For Each n In doc.Nums.Values
                sb.Append("<w:num w:numId=""" & n.Id & """><w:abstractNumId w:val=""" & n.AbsId & """/>")
                For k As Integer = 0 To 8
                    If n.StartOverride.ContainsKey(k) OrElse n.LevelOverride.ContainsKey(k) Then
                        sb.Append("<w:lvlOverride w:ilvl=""" & k & """>")
                        If n.StartOverride.ContainsKey(k) Then sb.Append("<w:startOverride w:val=""" & n.StartOverride(k) & """/>")
                        If n.LevelOverride.ContainsKey(k) Then sb.Append(LevelXml(k, n.LevelOverride(k)))
                        sb.Append("</w:lvlOverride>")
                    End If
                Next
                sb.Append("</w:num>")
            Next
            Return sb.ToString() & "</w:numbering>"
        End Function
    End Module

End Namespace
