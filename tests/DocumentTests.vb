Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DevExpress.XtraRichEdit
Imports Opt = DevExpress.XtraRichEdit.API.Native.Implementation.TextFragmentOptions

' Issue 3: the rich-edit document model as the analysis uses it. The tests write their own .docx (and one .rtf),
' load them in a RichEditControl and go through Class_Document as Main joins it.
Public Class DocumentTests
    ''' <summary>
    ''' Declares every namespace prefix the generated parts use (w, r, wp, a, pic), so that each
    ''' root element can carry the same attribute string and any fragment built below can use any of
    ''' those prefixes.
    ''' </summary>
    Private Const NS As String = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"" " &
        "xmlns:wp=""http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"" xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"" xmlns:pic=""http://schemas.openxmlformats.org/drawingml/2006/picture"""

    ' A paragraph: optional style, then runs; "{tab}" writes a tab.
    Friend Shared Function Para(text As String, Optional style As String = Nothing, Optional extra As String = "") As String
        ' Splits on "{tab}" and maps each non-empty piece to a run, then joins the runs with a tab
        ' run; "1{tab}Objet" gives run "1", tab run, run "Objet", and "{tab}x" gives only the tab
        ' run and run "x". The text is inserted into the XML verbatim.
        Dim runs As String = String.Join("<w:r><w:tab/></w:r>", text.Split({"{tab}"}, StringSplitOptions.None).Select(Function(t) If(t = "", "", "<w:r><w:t xml:space=""preserve"">" & t & "</w:t></w:r>")))
        ' The pStyle is written only when a style is given; extra goes after the runs inside the
        ' same paragraph, which is how Descriptif places the "{img}" placeholder that CreerDocx
        ' later swaps for a drawing.
        Return "<w:p>" & If(style Is Nothing, "", "<w:pPr><w:pStyle w:val=""" & style & """/></w:pPr>") & runs & extra & "</w:p>"
    End Function

    ''' <summary>
    ''' Turns the XML string into UTF-8 bytes and loads them as the part's content, so each part is
    ''' written from one complete string.
    ''' </summary>
    Private Shared Sub Feed(part As OpenXmlPart, xml As String)
        Using ms As New MemoryStream(Text.Encoding.UTF8.GetBytes(xml))
            part.FeedData(ms)
        End Using
    End Sub

    ''' <summary>
    ''' Builds one numbering level with its start value, format, optional link back to a paragraph
    ''' style, and display text; Level(1, "%1.%2", "decimal", "Heading2") shows the second level as
    ''' "1.1", "1.2" and so on.
    ''' </summary>
    Private Shared Function Level(k As Integer, text As String, fmt As String, style As String, Optional start As Integer = 1) As String
        Return "<w:lvl w:ilvl=""" & k & """><w:start w:val=""" & start & """/><w:numFmt w:val=""" & fmt & """/>" & If(style Is Nothing, "", "<w:pStyle w:val=""" & style & """/>") &
            "<w:lvlText w:val=""" & text & """/></w:lvl>"
    End Function

    ' Styles Heading1..3 numbered by list 1 (1, 1.1, 1.1.1); list 2 lettered with a restart (list 3).
    Friend Shared Function CreerDocx(body As String, Optional header As String = Nothing, Optional comment As String = Nothing, Optional image As Boolean = False) As String
        ' A GUID in "N" format gives each call its own file name, so tests never share or
        ' overwrite a document.
        Dim chemin = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
        ' The package is written out when the Using block disposes it, so the path is returned
        ' only after End Using.
        Using d = WordprocessingDocument.Create(chemin, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim main = d.AddMainDocumentPart()
            ' Normal is the default paragraph style and DefaultParagraphFont the default character
            ' style, and each heading below is based on Normal.
            Dim st As String = "<w:styles " & NS & "><w:style w:type=""paragraph"" w:default=""1"" w:styleId=""Normal""><w:name w:val=""Normal""/></w:style>" &
                "<w:style w:type=""character"" w:default=""1"" w:styleId=""DefaultParagraphFont""><w:name w:val=""Default Paragraph Font""/></w:style>"
            For k As Integer = 1 To 3
                ' Heading k points at list 1 with ilvl k-1, and Heading1 omits ilvl, which stands
                ' for level 0; for k = 3 the level is 2, whose text "%1.%2.%3" gives numbers such
                ' as "1.1.1". Every heading is also bold.
                st &= "<w:style w:type=""paragraph"" w:styleId=""Heading" & k & """><w:name w:val=""heading " & k & """/><w:basedOn w:val=""Normal""/><w:pPr><w:numPr>" &
                    If(k = 1, "", "<w:ilvl w:val=""" & (k - 1) & """/>") & "<w:numId w:val=""1""/></w:numPr></w:pPr><w:rPr><w:b/></w:rPr></w:style>"
            Next
            ' TOC1 is the style the table-of-contents entries in Descriptif use.
            Feed(main.AddNewPart(Of StyleDefinitionsPart)(), st & "<w:style w:type=""paragraph"" w:styleId=""TOC1""><w:name w:val=""toc 1""/></w:style></w:styles>")
            ' Abstract list 0 holds the three decimal heading levels, and abstract list 1 holds
            ' "a)" then "I.". Lists 2 and 3 both use abstract 1, but list 3 overrides the start of
            ' level 0, so its first paragraph shows "a)" again after list 2 has reached "b)".
            Feed(main.AddNewPart(Of NumberingDefinitionsPart)(), "<w:numbering " & NS & "><w:abstractNum w:abstractNumId=""0"">" &
                Level(0, "%1", "decimal", "Heading1") & Level(1, "%1.%2", "decimal", "Heading2") & Level(2, "%1.%2.%3", "decimal", "Heading3") &
                "</w:abstractNum><w:abstractNum w:abstractNumId=""1"">" & Level(0, "%1)", "lowerLetter", Nothing) & Level(1, "%2.", "upperRoman", Nothing) &
                "</w:abstractNum><w:num w:numId=""1""><w:abstractNumId w:val=""0""/></w:num><w:num w:numId=""2""><w:abstractNumId w:val=""1""/></w:num>" &
                "<w:num w:numId=""3""><w:abstractNumId w:val=""1""/><w:lvlOverride w:ilvl=""0""><w:startOverride w:val=""1""/></w:lvlOverride></w:num></w:numbering>")
            ' Stays empty when there is no header, so the final sectPr then holds only the page
            ' size.
            Dim sect As String = ""
            If header IsNot Nothing Then
                Dim hp = main.AddNewPart(Of HeaderPart)()
                Feed(hp, "<w:hdr " & NS & ">" & Para(header) & "</w:hdr>")
                Dim fp = main.AddNewPart(Of FooterPart)()
                Feed(fp, "<w:ftr " & NS & ">" & Para("Pied " & header) & "</w:ftr>")
                ' Header and footer are referenced by the relationship ids of their parts; the
                ' footer text is "Pied " plus the header text, which the save test reads back as
                ' "Pied Projet".
                sect = "<w:headerReference w:type=""default"" r:id=""" & main.GetIdOfPart(hp) & """/><w:footerReference w:type=""default"" r:id=""" & main.GetIdOfPart(fp) & """/>"
            End If
            If comment IsNot Nothing Then
                ' Comment id 0 must match the commentRangeStart, commentRangeEnd and
                ' commentReference ids that Descriptif places in its body.
                Feed(main.AddNewPart(Of WordprocessingCommentsPart)(), "<w:comments " & NS & "><w:comment w:id=""0"" w:author=""T""><w:p><w:r><w:t>" & comment & "</w:t></w:r></w:p></w:comment></w:comments>")
            End If
            If image Then
                Dim ip = main.AddImagePart("image/png")
                ' A 4 by 3 bitmap is saved as PNG into memory; the stream is rewound before
                ' FeedData, because otherwise it would be read from its end.
                Using bmp As New Bitmap(4, 3), ms As New MemoryStream
                    bmp.Save(ms, Imaging.ImageFormat.Png)
                    ms.Position = 0
                    ip.FeedData(ms)
                End Using
                ' The placeholder can only be replaced after the image part exists, since the
                ' drawing's blip embeds that part's relationship id.
                body = body.Replace("{img}", "<w:r><w:drawing><wp:inline><wp:extent cx=""381000"" cy=""285750""/><wp:docPr id=""1"" name=""i""/><a:graphic><a:graphicData uri=""http://schemas.openxmlformats.org/drawingml/2006/picture""><pic:pic><pic:nvPicPr><pic:cNvPr id=""1"" name=""i""/><pic:cNvPicPr/></pic:nvPicPr><pic:blipFill><a:blip r:embed=""" &
                                    main.GetIdOfPart(ip) & """/></pic:blipFill><pic:spPr/></pic:pic></a:graphicData></a:graphic></wp:inline></w:drawing></w:r>")
            End If
            ' The main part is written last, once every id it references is known; this final
            ' sectPr carries the header and footer references, so they apply to the document's
            ' last section.
            Feed(main, "<w:document " & NS & "><w:body>" & body & "<w:sectPr>" & sect & "<w:pgSz w:w=""11906"" w:h=""16838""/></w:sectPr></w:body></w:document>")
        End Using
        Return chemin
    End Function

    Friend Shared Function Parametres() As Class_Parametres_import
        Dim params As New Class_Parametres_import
        ' Iterating a string yields its characters, so the separators '.', ',' and '-' are added
        ' one at a time.
        For Each c In ".,-" : params.ListSeparateur.Add(c) : Next
        params.ListLocalisation.AddRange({"LOCALISATION", "LIEU"})
        params.ListSuffixes.AddRange({"A", "B", "C"})
        ' Each longer prefix is listed before the shorter form it begins with ("Lots n°" before
        ' "Lots", "Lot n°" before "Lot").
        params.ListPrefixes.AddRange({"Lots n°", "Lot n°", "Lots", "Lot"})
        Return params
    End Function

    ' The descriptive document of issue 3: a table of contents (a TOC field) before the first title, numbered
    ' headings from their style, a comment, a localisation, a picture, a table, a PAGE field, a repeated
    ' title, a numbering gap, a missing parent.
    Friend Shared Function Descriptif() As String
        ' Opens a complex field: a begin mark, the instruction padded with spaces, then a separate
        ' mark. The caller supplies the field result and the closing fin.
        Dim fld = Function(code As String) "<w:r><w:fldChar w:fldCharType=""begin""/></w:r><w:r><w:instrText xml:space=""preserve""> " & code & " </w:instrText></w:r><w:r><w:fldChar w:fldCharType=""separate""/></w:r>"
        Dim fin = "<w:r><w:fldChar w:fldCharType=""end""/></w:r>"
        ' An entry is a TOC1 paragraph whose hyperlink to "_Toc" plus the number holds the number,
        ' a tab, the title, a tab, and a nested PAGEREF field with the result "3"; debut lets the
        ' first entry also open the enclosing TOC field.
        Dim entree = Function(num As String, titre As String, debut As String) "<w:p><w:pPr><w:pStyle w:val=""TOC1""/></w:pPr>" & debut & "<w:hyperlink w:anchor=""_Toc" & num & """><w:r><w:t>" & num &
            "</w:t></w:r><w:r><w:tab/><w:t>" & titre & "</w:t></w:r><w:r><w:tab/></w:r>" & fld("PAGEREF _Toc" & num & " \h") & "<w:r><w:t>3</w:t></w:r>" & fin & "</w:hyperlink></w:p>"
        ' The TOC field opened in the first entry is closed only by the bare paragraph after the
        ' second entry, so it spans both entries inside the sdt. With the two PAGEREF fields and
        ' the PAGE field, that makes the four fields the second test counts.
        Dim body = Para("SOMMAIRE") &
            "<w:sdt><w:sdtPr/><w:sdtContent>" & entree("1", "Généralités", fld("TOC \o ""1-3"" \h")) & entree("1.1", "Objet", "") & "<w:p>" & fin & "</w:p></w:sdtContent></w:sdt>" &
            Para("Généralités", "Heading1") &
            "<w:p><w:r><w:t xml:space=""preserve"">Texte </w:t></w:r><w:commentRangeStart w:id=""0""/><w:r><w:t>général.</w:t></w:r><w:commentRangeEnd w:id=""0""/><w:r><w:commentReference w:id=""0""/></w:r></w:p>" &
            Para("Objet", "Heading2") & Para("LOCALISATION : Bâtiment A") & Para("Description avec image ", Nothing, "{img}") &
            Para("Portée", "Heading2") &
            "<w:tbl><w:tblPr><w:tblW w:w=""0"" w:type=""auto""/></w:tblPr><w:tblGrid><w:gridCol w:w=""4000""/><w:gridCol w:w=""4000""/></w:tblGrid>" &
            "<w:tr><w:tc>" & Para("2.5 cellule") & "</w:tc><w:tc>" & Para("B") & "</w:tc></w:tr><w:tr><w:tc>" & Para("C") & "</w:tc><w:tc>" & Para("D") & "</w:tc></w:tr></w:tbl>" &
            "<w:p><w:pPr><w:sectPr><w:pgSz w:w=""16838"" w:h=""11906"" w:orient=""landscape""/></w:sectPr></w:pPr><w:r><w:t xml:space=""preserve"">Voir page </w:t></w:r>" &
            "<w:fldSimple w:instr="" PAGE ""><w:r><w:t>7</w:t></w:r></w:fldSimple></w:p>" &
            Para("1.3 Fondations") & Para("1.3 Fondations") & Para("1.5 Murs") & Para("1.6 Toiture") & Para("3.1 Sols") &
            Para("Gros oeuvre", "Heading1") & "<w:p><w:r><w:t xml:space=""preserve"">Fin du </w:t></w:r><w:r><w:rPr><w:b/><w:i/><w:color w:val=""FF0000""/></w:rPr><w:t>descriptif</w:t></w:r></w:p>"
        ' Passes a header, a comment and the picture flag, so this document exercises every
        ' optional part CreerDocx can add.
        Return CreerDocx(body, "Projet", "Remarque", True)
    End Function

    ' As Main joins it: the control loads the file, Class_Document takes its Document, the Regex, then LireErreur.
    Friend Shared Function Analyser(control As RichEditControl, chemin As String, Optional params As Class_Parametres_import = Nothing) As Class_Document
        ' Loads with the Open XML format named explicitly; the Rtf test sends an RTF file through
        ' this same call.
        control.LoadDocument(chemin, DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
        ' Each analysis gets fresh lists for errors and paragraphs, so nothing carries over
        ' between calls.
        Dim doc As New Class_Document(control.Document, New BindingList(Of Class_Erreur), New BindingList(Of Class_Paragraphe))
        doc.Regex_Import = New Class_Regex(If(params, Parametres()))
        ' A standalone progress bar, never placed on a form, stands in for the one the user would
        ' see.
        doc.LireErreur(New DevExpress.XtraEditors.ProgressBarControl)
        Return doc
    End Function

    Private Shared Function Fond(doc As Class_Document, p As Class_Paragraphe) As Color?
        ' Reads the background colour of the paragraph's characters; the tests use it to see
        ' whether an error's paragraph is highlighted.
        Return doc.DocumentRichEdit.BeginUpdateCharacters(p.ParagrapheRange).BackColor
    End Function

    ' Job 7: fields (the table of contents, PAGE), the comment and what precedes the first title go; table
    ' paragraphs are ignored; every paragraph is classified; the numbering errors are listed, each top-level
    ' one bookmarked on its paragraph and highlighted.
    <Fact>
    Public Sub LireErreur_ClasseLesParagraphesEtSignaleLesErreurs()
        Using rich As New RichEditControl
            Dim doc = Analyser(rich, Descriptif())
            Dim T = Class_Paragraphe.TypePossibleParagraphe.Titre, E = Class_Paragraphe.TypePossibleParagraphe.TitreErrone
            Dim D = Class_Paragraphe.TypePossibleParagraphe.Descriptif, I = Class_Paragraphe.TypePossibleParagraphe.Ignorer
            ' Reading the expected types by index gives 0 "1 Généralités", 1 the commented text, 2
            ' "1.1 Objet", 3 the localisation, 4 the picture text, 5 "1.2 Portée", 6 to 9 the four
            ' table cells, 10 "Voir page ", 11 "1.3 Fondations", 12 to 15 the four wrong titles,
            ' 16 "2 Gros oeuvre" and 17 the closing text.
            Assert.Equal({T, D, T, Class_Paragraphe.TypePossibleParagraphe.Localisation, D, T, I, I, I, I, D, T, E, E, E, E, T, D}, doc.ListParagraphe.Select(Function(p) p.Type).ToArray())
            Assert.Equal({"1" & vbTab & "Généralités", "Texte général.", "1.1" & vbTab & "Objet"}, doc.ListParagraphe.Take(3).Select(Function(p) p.TextNonRtf).ToArray())
            ' The PAGE field goes with its result "7", leaving the trailing space of the run
            ' before it.
            Assert.Equal("Voir page ", doc.ListParagraphe(10).TextNonRtf)
            ' The counts match only if "SOMMAIRE" and the table of contents are deleted from the
            ' document itself and not merely skipped.
            Assert.Equal(rich.Document.Paragraphs.Count, doc.ListParagraphe.Count)
            Assert.Equal(0, rich.Document.Comments.Count)
            Assert.Equal(0, rich.Document.Fields.Count)
            Assert.Equal(1, rich.Document.Images.Count)
            ' Only the repeat (12), the gap (13) and the missing parent (15) head the list; 1.6 at
            ' 14 follows from the gap and is attached under it.
            Assert.Equal({12, 13, 15}, doc.List.Select(Function(er) er.ParagrapheIndex).ToArray())
            Assert.Equal({Class_Erreur.DescriptionPossible.TitreIdentiquePrecedent, Class_Erreur.DescriptionPossible.DecalageTitrePrecedent, Class_Erreur.DescriptionPossible.ParentIntrouvable},
                         doc.List.Select(Function(er) er.Description).ToArray())
            Assert.Equal(14, doc.List(1).Fille.Single().ParagrapheIndex)
            Assert.True(doc.List(1).Fille(0).EstFille)
            ' Two fatal errors plus one warning make up the three top-level errors.
            Assert.Equal(2, doc.ErreurFatales)
            Assert.Equal(1, doc.Avertissement)
            ' Each bookmark is named after its paragraph's index.
            Assert.Equal({"12", "13", "15"}, doc.List.Select(Function(er) er.Lieu.Name).ToArray())
            Dim p13 = doc.ListParagraphe(13).ParagrapheRange
            Assert.Equal(p13.Start.ToInt(), doc.List(1).Lieu.Range.Start.ToInt())
            ' The bookmark covers the paragraph without its closing paragraph mark, hence Length -
            ' 1.
            Assert.Equal(p13.Length - 1, doc.List(1).Lieu.Range.Length)
            Assert.Equal(Color.Thistle.ToArgb(), Fond(doc, doc.ListParagraphe(15)).Value.ToArgb())
            ' Paragraph 14's error is a child of the gap at 13, and only the top-level paragraph
            ' 15 is checked as highlighted here.
            Assert.Equal(Color.Transparent, Fond(doc, doc.ListParagraphe(14)))
        End Using
    End Sub

    ' With fields kept, the table of contents stays and its first entry becomes the first title; with tables
    ' read, a table paragraph is analysed like any other text.
    <Fact>
    Public Sub LireErreur_ChampsGardesEtTableauxLus()
        Dim params = Parametres()
        params.Supprimer_Field = False
        params.Lire_tableau = True
        Using rich As New RichEditControl
            Dim doc = Analyser(rich, Descriptif(), params)
            ' Kept fields: the TOC field, the two PAGEREF fields and the PAGE field.
            Assert.Equal(4, rich.Document.Fields.Count)
            ' The entry's text now ends with the tab and the PAGEREF result "3", and the entry
            ' counts as the first title.
            Assert.Equal("1" & vbTab & "Généralités" & vbTab & "3", doc.ListParagraphe(0).TextNonRtf)
            Assert.Equal("Voir page 7", doc.ListParagraphe.First(Function(p) p.TextNonRtf.StartsWith("Voir")).TextNonRtf)
            Dim cellule = doc.ListParagraphe.First(Function(p) p.TextNonRtf = "2.5 cellule")
            ' Read as text, "2.5 cellule" looks like a title numbered 2.5, and no title 2 comes
            ' before it.
            Assert.Equal(Class_Paragraphe.TypePossibleParagraphe.TitreErrone, cellule.Type)
            Assert.Contains(doc.List, Function(er) er.ParagrapheIndex = cellule.ParagrapheIndex AndAlso er.Description = Class_Erreur.DescriptionPossible.ParentIntrouvable)
        End Using
    End Sub

    ' Job 5 and the first step of job 7: list numbers as a word processor shows them (from the style or the
    ' paragraph, levels, formats, restarts) become plain text and the paragraphs leave their lists.
    <Fact>
    Public Sub SupprimerTitreEtRemplacer_EcritLesNumerosEnTexte()
        Dim num = Function(t As String, id As Integer, lvl As Integer) "<w:p><w:pPr><w:numPr><w:ilvl w:val=""" & lvl & """/><w:numId w:val=""" & id & """/></w:numPr></w:pPr><w:r><w:t>" & t & "</w:t></w:r></w:p>"
        ' "sans" has the Heading2 style, but its own numId 0 removes the numbering the style would
        ' give. Lists 2 and 3 are set directly on the paragraph, with list 3 restarting the
        ' lettering.
        Dim body = Para("A", "Heading1") & Para("B", "Heading2") & Para("C", "Heading3") & Para("D", "Heading2") & Para("E", "Heading1") & Para("F", "Heading2") &
            "<w:p><w:pPr><w:pStyle w:val=""Heading2""/><w:numPr><w:numId w:val=""0""/></w:numPr></w:pPr><w:r><w:t>sans</w:t></w:r></w:p>" &
            num("x", 2, 0) & num("y", 2, 1) & num("z", 2, 0) & num("w", 3, 0) & Para("texte")
        Using rich As New RichEditControl
            rich.LoadDocument(CreerDocx(body))
            ' Only the six headings A to F are in list 0; "sans" drops out through its numId 0.
            Assert.Equal(6, rich.Document.Paragraphs.Where(Function(p) p.ListIndex = 0).Count())
            Class_Document.SupprimerTitreEtRemplacer(New DevExpress.XtraEditors.ProgressBarControl, rich.Document, New Opt With {.PreserveOriginalNumbering = True})
            Dim textes = rich.Document.Paragraphs.Select(Function(p) rich.Document.GetText(p.Range)).ToArray()
            ' Splitting at the first tab keeps only the number. Paragraphs that had no number
            ' ("sans", "texte") come back whole, and list 3 shows "a)" again after list 2's "b)".
            Assert.Equal({"1", "1.1", "1.1.1", "1.2", "2", "2.1", "sans", "a)", "I.", "b)", "a)", "texte"}, textes.Select(Function(t) t.Split(vbTab(0))(0)).ToArray())
            Assert.Equal("2.1" & vbTab & "F", textes(5))
            ' -1 means no paragraph is left in any list, so only the written-out text carries the
            ' numbers.
            Assert.All(rich.Document.Paragraphs, Sub(p) Assert.Equal(-1, p.ListIndex))
        End Using
    End Sub

    ' Ancrer re-reads from the anchored title to the next title that may follow it: the old errors of that span
    ' lose their bookmark and highlight, the new ones get theirs.
    <Fact>
    Public Sub Ancrer_RelitLaPartieEtDeplaceSignetsEtSurlignage()
        Using rich As New RichEditControl
            Dim doc = Analyser(rich, Descriptif())
            ' Anchors the gap error on "1.5 Murs" and re-reads from it.
            doc.List(1).Ancrer(doc, New DevExpress.XtraEditors.ProgressBarControl)
            ' With 1.5 accepted, the 1.6 that follows it becomes valid, so both the error at 13
            ' and its child at 14 disappear while 12 and 15 stay.
            Assert.Equal({12, 15}, doc.List.Select(Function(er) er.ParagrapheIndex).ToArray())
            Assert.Equal(Class_Paragraphe.TypePossibleParagraphe.TitreAncrer, doc.ListParagraphe(13).Type)
            Assert.Equal(Class_Paragraphe.TypePossibleParagraphe.Titre, doc.ListParagraphe(14).Type)
            ' Sorted because the order of the bookmark collection is not what is being checked.
            Assert.Equal({"12", "15"}, doc.BookC.Select(Function(b) b.Name).OrderBy(Function(n) n).ToArray())
            Assert.Equal(Color.Transparent, Fond(doc, doc.ListParagraphe(13)))
            Assert.Equal(Color.Thistle.ToArgb(), Fond(doc, doc.ListParagraphe(15)).Value.ToArgb())
            ' After the re-read, List(1) is the error at 15, "3.1 Sols", whose parent 3 still does
            ' not exist.
            Assert.True(doc.List(1).TitleGotParent(doc) = False)
        End Using
    End Sub

    ' The .docx writer keeps what the reader models: saved, loaded again and analysed, the document gives the
    ' same text, numbering, sections, table, picture, comment, fields, header and footer, character formatting,
    ' its highlights and bookmarks; re-analysing renames the bookmarks whose names are taken.
    <Fact>
    Public Sub Sauvegarde_PuisRelecture_GardeLeDocument()
        Dim saved = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
        Dim texte As String
        Using rich As New RichEditControl
            ' This control keeps the unanalysed document, whose comment and fields are still
            ' present, to test the writer on them.
            rich.LoadDocument(Descriptif())
            Dim origine As New RichEditControl
            Analyser(origine, Descriptif())
            texte = origine.Document.GetText(origine.Document.Range, New Opt With {.PreserveOriginalNumbering = True})
            ' The analysed document, with its fields and comment removed and its numbers written
            ' as text, is saved for the second part of the test.
            origine.SaveDocument(saved, DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
            origine.Dispose()
            Dim brut = Path.ChangeExtension(saved, ".brut.docx")
            rich.SaveDocument(brut, DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
            rich.LoadDocument(brut)
            Assert.Equal(1, rich.Document.Comments.Count)
            Assert.Equal(4, rich.Document.Fields.Count)
            ' The header and footer are read from Sections(1), because the only sectPr that
            ' references them is the body's final one, which governs the second section.
            Dim section = rich.Document.Sections(1)
            Assert.Equal("Projet", section.BeginUpdateHeader().GetText(section.BeginUpdateHeader().Range))
            Assert.Equal("Pied Projet", section.BeginUpdateFooter().GetText(section.BeginUpdateFooter().Range))
        End Using
        Using rich As New RichEditControl
            rich.LoadDocument(saved)
            Assert.Equal(texte, rich.Document.GetText(rich.Document.Range, New Opt With {.PreserveOriginalNumbering = True}))
            Assert.Single(rich.Document.Tables.Get(rich.Document.Range))
            Assert.Equal(1, rich.Document.Images.Count)
            ' The three bookmarks written by the analysis (12, 13 and 15) survive the save.
            Assert.Equal(3, rich.Document.Bookmarks.Count)
            Assert.Equal(2, rich.Document.Sections.Count)
            Dim doc As New Class_Document(rich.Document, New BindingList(Of Class_Erreur), New BindingList(Of Class_Paragraphe))
            doc.Regex_Import = New Class_Regex(Parametres())
            ' A Class_Paragraphe is built around document paragraph 13 only to read its colour,
            ' which shows the highlight was saved before any new analysis.
            Assert.Equal(Color.Thistle.ToArgb(), Fond(doc, New Class_Paragraphe(0, rich.Document.Paragraphs(13).Range, Class_Paragraphe.TypePossibleParagraphe.Titre, "")).Value.ToArgb())
            doc.LireErreur(New DevExpress.XtraEditors.ProgressBarControl)
            Assert.Equal({12, 13, 15}, doc.List.Select(Function(er) er.ParagrapheIndex).ToArray())
            ' The names "12", "13" and "15" are already taken in the reloaded document, so the new
            ' bookmarks get "_1" appended.
            Assert.Equal({"12_1", "13_1", "15_1"}, doc.List.Select(Function(er) er.Lieu.Name).ToArray())
            ' Three old bookmarks plus three new ones make six.
            Assert.Equal(6, doc.BookC.Count)
        End Using
        Using wd = WordprocessingDocument.Open(saved, False)
            ' Read back with the Open XML SDK, in read-only mode, to check the formatting in the
            ' written file itself and not as the rich-edit control reports it.
            Dim run = wd.MainDocumentPart.Document.Descendants(Of W.Run)().First(Function(r) r.InnerText = "descriptif")
            Assert.NotNull(run.RunProperties.Bold)
            Assert.NotNull(run.RunProperties.Italic)
            Assert.Equal("FF0000", run.RunProperties.Color.Val.Value)
            ' In document order, the first sectPr is the one inside the "Voir page" paragraph,
            ' which must stay landscape.
            Assert.Equal("landscape", wd.MainDocumentPart.Document.Descendants(Of W.SectionProperties)().First().GetFirstChild(Of W.PageSize)().Orient.InnerText)
        End Using
    End Sub

    ' A title built from the document's text: header, number, prefix and suffix ids, parent found by TrouverPere.
    <Fact>
    Public Sub Article_DepuisLeTexteDuDocument()
        Dim params = Parametres()
        params.Lire_Prefixes = True
        params.Lire_Suffixes = True
        Using rich As New RichEditControl
            Dim doc = Analyser(rich, CreerDocx(Para("Gros oeuvre", "Heading1") & Para("Murs", "Heading2") & Para("Enduits", "Heading2") &
                                               Para("Lot n°2 Charpente") & Para("2.1B Fermes")), params)
            Dim articles As New List(Of Class_Article)
            For Each p In doc.ListParagraphe
                ' Each article is built from the paragraph text as the analysis reads it, numbers
                ' included, through doc.OptionText.
                Dim a As New Class_Article(rich.Document.GetText(p.ParagrapheRange, doc.OptionText), doc)
                ' TrouverPere sees only the articles built so far, a copy of the list made before
                ' the current one is added.
                a.Pere = Class_Article.TrouverPere(a, articles.ToList(), params.ListSeparateur)
                articles.Add(a)
            Next
            ' "Lot n°2 Charpente" keeps only "2" once its prefix is recognised, while the suffix
            ' stays part of the header "2.1B".
            Assert.Equal({"1", "1.1", "1.2", "2", "2.1B"}, articles.Select(Function(a) a.EnTete).ToArray())
            Assert.Equal({2, articles(0).ID, articles(0).ID, 2, articles(3).ID}, articles.Select(Function(a) a.Pere).ToArray())
            Assert.Equal("Murs", articles(1).Corps.Trim())
            ' For "1.2", GetNumero returns the last part of the number, "2".
            Assert.Equal("2", articles(2).GetNumero())
            Assert.Equal(3, articles(3).Id_Prefixe)
            Assert.Equal(3, articles(4).Id_Suffixe)
        End Using
    End Sub

    ' The rules that judge a title after the previous one, one case per branch.
    <Theory>
    <InlineData("2.3", "2.3.1", True)>
    <InlineData("2.3", "2.3.10", False)>
    <InlineData("4.2.3", "4.2.4", True)>
    <InlineData("3", "4", True)>
    <InlineData("2.3.4", "2.4", True)>
    <InlineData("2.3.4", "3", True)>
    <InlineData("2", "4", False)>
    Public Sub IsParagraphValid_Branches(precedent As String, actuel As String, attendu As Boolean)
        Dim doc As New Class_Document(New RichEditControl().Document, New BindingList(Of Class_Erreur), New BindingList(Of Class_Paragraphe)) With {.Regex_Import = New Class_Regex(Parametres())}
        ' The document is built on an empty control because these checks work on number strings
        ' only. Passing rows step one level down starting at 1, go to the next sibling, or climb
        ' to the next number of an upper level; "2.3.10" and "2" to "4" skip numbers.
        Assert.Equal(attendu, CBool(doc.IsParagraphValid(precedent, actuel)))
    End Sub

    <Theory>
    <InlineData("2", "2.1.1", False)>
    <InlineData("2", "2.5", True)>
    <InlineData("2.3", "3.4", False)>
    <InlineData("2.3", "2.6", True)>
    <InlineData("2.6", "2.3", False)>
    <InlineData("2.3.4", "2.6", True)>
    Public Sub IsParagraphNotFound_Branches(precedent As String, actuel As String, attendu As Boolean)
        Dim doc As New Class_Document(New RichEditControl().Document, New BindingList(Of Class_Erreur), New BindingList(Of Class_Paragraphe)) With {.Regex_Import = New Class_Regex(Parametres())}
        ' True rows move forward within the same parent past skipped numbers (2 to 2.5, 2.3 to
        ' 2.6, 2.3.4 to 2.6). False rows go two levels down, change the first number, or go
        ' backwards.
        Assert.Equal(attendu, CBool(doc.IsParagraphNotFound(precedent, actuel)))
    End Sub

    <Theory>
    <InlineData("A", "C", True)>
    <InlineData("C", "A", False)>
    <InlineData("A", "A", False)>
    <InlineData("X", "A", False)>
    Public Sub PassageSuffixeValide_Branches(precedent As String, actuel As String, attendu As Boolean)
        Dim doc As New Class_Document(New RichEditControl().Document, New BindingList(Of Class_Erreur), New BindingList(Of Class_Paragraphe)) With {.Regex_Import = New Class_Regex(Parametres())}
        ' With the suffixes A, B and C, a later suffix may follow an earlier one, even skipping B.
        ' Going back, repeating, or starting from a suffix outside the list (X) fails.
        Assert.Equal(attendu, doc.PassageSuffixeValide(precedent, actuel))
    End Sub

    ' An .rtf is read from its content whatever its name, and analysed the same way; its text comes back as RTF.
    <Fact>
    Public Sub Rtf_EstLuEtAnalyse()
        ' The .docx extension is deliberate: the content is RTF.
        Dim chemin = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
        ' The \'xx escapes stand for accented characters in code page 1252, as the expected text
        ' at 319 shows, so the file can be written as plain ASCII. The header group goes to the
        ' header, not the body.
        File.WriteAllText(chemin, "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0 Arial;}}{\header\pard En-t\'eate\par}" &
            "\pard Sommaire\par\pard 1 G\'e9n\'e9ralit\'e9s\par\pard {\b Texte} gras\par\pard 1.1 Objet\par\pard LOCALISATION : B\'e2timent A\par\pard 1.3 Murs\par}", Text.Encoding.ASCII)
        Using rich As New RichEditControl
            Dim doc = Analyser(rich, chemin)
            ' "Sommaire" comes before the first title and is removed, leaving five paragraphs.
            Assert.Equal({"1 Généralités", "Texte gras", "1.1 Objet", "LOCALISATION : Bâtiment A", "1.3 Murs"}, doc.ListParagraphe.Select(Function(p) p.TextNonRtf).ToArray())
            Assert.Equal(Class_Paragraphe.TypePossibleParagraphe.Localisation, doc.ListParagraphe(3).Type)
            ' The only error is "1.3 Murs" after "1.1 Objet", which skips 1.2.
            Assert.Equal(Class_Erreur.DescriptionPossible.DecalageTitrePrecedent, doc.List.Single().Description)
            Dim rtf = rich.Document.GetRtfText(doc.ListParagraphe(1).ParagrapheRange)
            Assert.StartsWith("{\rtf1", rtf)
            ' The bold run comes back as RTF markup, so formatting survives in what the analysis
            ' stores.
            Assert.Contains("\b", rtf)
        End Using
    End Sub

    ' A .docx exported by LibreOffice 7.4 (outline-numbered headings, a lettered list, a nested level, a restarted
    ' list): its numbers turned into text are those LibreOffice shows in its own text export.
    <Fact>
    Public Sub LibreOffice_NumerosCommeLeTraitementDeTexte()
        ' Expected texts have their tabs and spaces removed, so that the separators each program
        ' puts after a number do not matter; "Gros oeuvre" thus reads "Grosoeuvre".
        Dim attendu = {"1.1Avant", "2Généralités", "Texte", "2.1Objet", "2.1.1Détail", "2.2Portée", "a)premier", "b)second", "I.sous", "3Grosoeuvre", "3.1Murs", "a)reprise"}
        Using rich As New RichEditControl
            ' The document is read from the data folder beside the test assembly.
            rich.LoadDocument(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "NumerotationLibreOffice.docx"))
            Class_Document.SupprimerTitreEtRemplacer(New DevExpress.XtraEditors.ProgressBarControl, rich.Document, New Opt With {.PreserveOriginalNumbering = True})
            Assert.Equal(attendu, rich.Document.Paragraphs.Select(Function(p) rich.Document.GetText(p.Range).Replace(vbTab, "").Replace(" ", "")).ToArray())
        End Using
    End Sub

    ' A Word 97 .doc is refused with a plain message.
    <Fact>
    Public Sub Doc_EstRefuse()
        Dim chemin = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".doc")
        ' Only these ten bytes are written, under a .doc name.
        File.WriteAllBytes(chemin, {&HD0, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1, 0, 0})
        Using rich As New RichEditControl
            ' ThrowsAny accepts any exception type, since only the message is checked.
            Dim ex = Assert.ThrowsAny(Of Exception)(Sub() rich.LoadDocument(chemin))
            Assert.Contains(".doc", ex.Message)
        End Using
    End Sub
End Class
