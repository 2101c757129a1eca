Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DevExpress.XtraRichEdit

' Page layout, PDF export and RTF loading, through Main's preview (ChargementPDF) and its page deletion.
Public Class LayoutTests
    ' 62 lines at 90 characters a line: a layout page of 48 lines and 14 more on the next.
    Private Shared ReadOnly LongText As String = String.Concat(Enumerable.Repeat("Texte long ", 500)).Trim()

    Private Shared Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "layout_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ' Page 1 "Première page", a page break, page 2 "Page deux" closing a portrait section, then a landscape
    ' section holding one paragraph longer than a page (pages 3 and 4).
    Private Shared Function MakeDocx() As String
        Dim file As String = TempFile(".docx")
        Using doc = WordprocessingDocument.Create(file, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim main = doc.AddMainDocumentPart()
            main.Document = New W.Document(New W.Body(
                New W.Paragraph(New W.Run(New W.Text("Première page"))),
                New W.Paragraph(New W.ParagraphProperties(New W.SectionProperties(New W.PageSize With {.Width = 11906UI, .Height = 16838UI})),
                                New W.Run(New W.Break With {.Type = W.BreakValues.Page}), New W.Run(New W.Text("Page deux"))),
                New W.Paragraph(New W.Run(New W.Text(LongText))),
                New W.SectionProperties(New W.PageSize With {.Width = 16838UI, .Height = 11906UI, .Orient = W.PageOrientationValues.Landscape})))
        End Using
        Return file
    End Function

    ' Main's private preview step, as Main calls it.
    Private Shared Function ChargementPDF(file As String) As List(Of Class_PdfThumb)
        Dim m = GetType(Class_PdfThumb).Assembly.GetType("ImportDescriptifWord.Main").GetMethod("ChargementPDF", BindingFlags.NonPublic Or BindingFlags.Static)
        Return DirectCast(m.Invoke(Nothing, {file}), List(Of Class_PdfThumb))
    End Function

    Private Shared Function Run(exe As String, args As String) As String
        Using p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim o As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
            Return o
        End Using
    End Function

    ' Job 2: page break, section break and a paragraph longer than a page give four pages, a thumbnail each,
    ' and a PDF that pdftoppm renders, with its sizes, author and accented text.
    <Fact>
    Public Sub Preview_CutsPagesByTheRule_AndExportsARenderablePdf()
        Dim docx As String = MakeDocx()
        Dim thumbs = ChargementPDF(docx)
        Assert.Equal(4, thumbs.Count)
        ' The viewer reads the pages back: their sizes shape the thumbnails, their text is drawn.
        Assert.True(thumbs(0).Thumbnail.Height > thumbs(0).Thumbnail.Width)
        Assert.True(thumbs(2).Thumbnail.Width > thumbs(2).Thumbnail.Height)
        Dim b = CType(thumbs(0).Thumbnail, Bitmap)
        Assert.Contains(Enumerable.Range(0, b.Width * b.Height), Function(i) b.GetPixel(i Mod b.Width, i \ b.Width).R < 128)
        ' A thumbnail not drawn yet is disposed as well.
        Dim vide As New Class_PdfThumb
        vide.Dispose()
        Dim pdf As String = Path.Combine(Application.StartupPath, "Document_PDF.pdf")
        Dim info As String = Run("pdfinfo", "-f 1 -l 4 """ & pdf & """")
        Assert.Contains("TALSAVAN", info)
        Assert.Matches("Page    1 size:\s+595.3 x 841.9", info)
        Assert.Matches("Page    3 size:\s+841.9 x 595.3", info)
        Assert.Contains("Première page", Run("pdftotext", "-f 1 -l 1 """ & pdf & """ -"))
        Assert.Contains("Page deux", Run("pdftotext", "-f 2 -l 2 """ & pdf & """ -"))
        Assert.DoesNotContain("FlateDecode", IO.File.ReadAllText(pdf))
        Dim prefix As String = TempFile("")
        Run("pdftoppm", "-r 10 -png """ & pdf & """ """ & prefix & """")
        Dim pngs = Directory.GetFiles(Path.GetDirectoryName(prefix), Path.GetFileName(prefix) & "-*.png")
        Assert.Equal(4, pngs.Length)
        For Each f In pngs.Concat({docx})
            IO.File.Delete(f)
        Next
    End Sub

    ' Job 7's page removal as Main does it: the second page (a page break's) and the tail of the long
    ' paragraph (its second page) leave the document.
    <Fact>
    Public Sub DeletingLayoutPages_RemovesThatPagesText()
        Dim docx As String = MakeDocx()
        Using server As New RichEditDocumentServer
            server.LoadDocument(docx, DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
            IO.File.Delete(docx)
            For Each page In {3, 1}
                server.Document.Delete(server.Document.CreateRange(server.DocumentLayout.GetPage(page).MainContentRange.Start, server.DocumentLayout.GetPage(page).MainContentRange.Length))
            Next
            Dim paras = server.Document.Paragraphs
            Assert.Equal("Première page", server.Document.GetText(paras(0).Range))
            Assert.DoesNotContain("Page deux", server.Document.GetText(server.Document.Range))
            ' The page break before "Page deux" stays, now opening the long paragraph's first page.
            Assert.Equal(ChrW(12) & LongText.Substring(0, 48 * 90), server.Document.GetText(paras.Last.Range))
        End Using
    End Sub

    Private Const Rtf As String = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\froman Times New Roman;}{\f1\fswiss Arial;}}" &
        "{\colortbl;\red255\green0\blue0;}{\stylesheet{Normal;}{\s1\ls1 heading 1;}}" &
        "{\*\listtable{\list{\listlevel\levelnfc0\levelstartat1{\leveltext\'02\'00.;}{\levelnumbers\'01;}}\listid7}}" &
        "{\*\listoverridetable{\listoverride\listid7\ls1}}" &
        "{\header \pard En-t\'eate\par}" &
        "\pard\s1\ls1\ilvl0 {\listtext 1.\tab}Titre \'e9t\'e9\par" &
        "\pard {\b\f1\fs28\cf1 Gras rouge} {\*\bkmkstart m}co\u251?t{\*\bkmkend m} 5\u8364?\par" &
        "\pard {\field{\*\fldinst PAGE}{\fldrslt 1}}\page Suite\par" &
        "\trowd\cellx2000\cellx4000\pard\intbl A\cell B\cell\row" &
        "\pard Fin{\*\shppict{\pict\pngblip\picwgoal150\pichgoal150 " &
        "89504e470d0a1a0a0000000d49484452000000010000000108060000001f15c4890000000d4944415478da63fccfc0500f000485018084a98c21000000004945" &
        "4e44ae426082}}\par}"

    ' An .rtf chosen in the open dialog: loaded by the preview (two pages, the \page) and by the control as
    ' the correction screen loads it, with its paragraphs, numbering, field, bookmark, table and picture.
    <Fact>
    Public Sub RtfDocument_LoadsWithItsParagraphs()
        Dim file As String = TempFile(".rtf")
        IO.File.WriteAllText(file, Rtf, Text.Encoding.ASCII)
        Assert.Equal(2, ChargementPDF(file).Count)
        Using control As New RichEditControl
            control.LoadDocument(file)
            Dim doc = control.Document
            Dim texts = doc.Paragraphs.Select(Function(p) doc.GetText(p.Range)).ToList()
            Assert.Equal({"Titre été", "Gras rouge coût 5€", "1" & ChrW(12) & "Suite", "A", "B", "Fin"}, texts)
            Assert.True(doc.Paragraphs(0).ListIndex >= 0)
            Assert.Equal("1." & vbTab & "Titre été", doc.GetText(doc.Paragraphs(0).Range, New API.Native.Implementation.TextFragmentOptions With {.PreserveOriginalNumbering = True}))
            Assert.Equal(1, doc.Fields.Count)
            Assert.Equal("coût", doc.GetText(doc.Bookmarks(0).Range))
            Assert.Equal(1, doc.Tables.Get(doc.Range).Count)
            Assert.Equal(1, doc.Images.Count)
            ' GetRtfText, as the articles' descriptions take it, keeps the formatting and reads back.
            Dim rtfText As String = doc.GetRtfText(doc.Paragraphs(1).Range)
            Assert.Contains("\b", rtfText)
            Assert.Contains("\cf1", rtfText)
            Assert.Contains("Arial", rtfText)
            IO.File.WriteAllText(file, rtfText, Text.Encoding.ASCII)
            control.LoadDocument(file)
            Assert.Equal("Gras rouge coût 5€", control.Document.GetText(control.Document.Paragraphs(0).Range))
        End Using
        IO.File.Delete(file)
    End Sub
End Class
