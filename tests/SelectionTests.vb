Imports System.Reflection
Imports DevExpress.XtraPdfViewer

' Jobs 2 to 5: the thumbnails Class_PdfThumb makes from the PDF viewer, and the page selection form as Main
' fills it (BindingSource1.DataSource = the thumbnails), driven by mouse, buttons and dialogs.
Public Class SelectionTests
    ' A PDF written by hand: each page is (MediaBox or Nothing to inherit, content stream); pages sit in a
    ' nested Pages node whose MediaBox they inherit.
    Private Shared Function PdfManuel(ParamArray pages As String()()) As String
        ' Object numbers are list index plus one: 1 is the catalog, 2 the root Pages filled in
        ' once the page count is known, and 3 the nested Pages carrying the 612 by 792 MediaBox.
        Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Pages /Parent 2 0 R /MediaBox [0 0 612 792] /Kids [] /Count 0 >>"}
        Dim kids As New List(Of String)
        For Each pg In pages
            ' Each page takes two objects, the page then its content stream; for the first page
            ' objs.Count is 3, so it becomes object 4 and points to contents 5, both numbers
            ' worked out before either is added.
            kids.Add(objs.Count + 1 & " 0 R")
            objs.Add("<< /Type /Page /Parent 3 0 R " & If(pg(0) Is Nothing, "", "/MediaBox " & pg(0)) & " /Contents " & objs.Count + 2 & " 0 R >>")
            ' Length counts the characters of the stream text, which equals its byte count for the
            ' ASCII content used here.
            objs.Add("<< /Length " & pg(1).Length & " >>" & vbLf & "stream" & vbLf & pg(1) & vbLf & "endstream")
        Next
        ' The root's single kid is object 3, yet its Count is the total number of pages, since the
        ' nested node holds them all.
        objs(1) = "<< /Type /Pages /Kids [3 0 R] /Count " & pages.Length & " >>"
        objs(2) = objs(2).Replace("/Kids []", "/Kids [" & String.Join(" ", kids) & "]").Replace("/Count 0", "/Count " & pages.Length)
        Dim sb As New System.Text.StringBuilder("%PDF-1.4" & vbLf)
        For i = 0 To objs.Count - 1
            sb.Append(i + 1 & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        sb.Append("trailer" & vbLf & "<< /Root 1 0 R >>" & vbLf & "%%EOF" & vbLf)
        Dim chemin = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".pdf")
        File.WriteAllText(chemin, sb.ToString())
        Return chemin
    End Function

    ' As Main's ChargementPDF: one Class_PdfThumb a page from the open viewer.
    Private Shared Function Vignettes(pdf As String) As List(Of Class_PdfThumb)
        Dim liste As New List(Of Class_PdfThumb)
        Using viewer As New PdfViewer
            viewer.LoadDocument(pdf)
            ' Pages are numbered from 1 to PageCount, and each thumbnail is built while the
            ' document is still open, before CloseDocument and the viewer's disposal.
            For i = 1 To viewer.PageCount
                liste.Add(New Class_PdfThumb(i, viewer))
            Next
            viewer.CloseDocument()
        End Using
        Return liste
    End Function

    Private Shared Function PagesTexte() As List(Of Class_PdfThumb)
        ' Three pages with no MediaBox of their own, so all take the nested node's size, each
        ' showing one line of text.
        Dim pdf = PdfManuel({Nothing, "BT /F1 24 Tf 72 700 Td (Page un) Tj ET"}, {Nothing, "BT /F1 24 Tf 72 700 Td (Page deux) Tj ET"}, {Nothing, "BT /F1 24 Tf 72 700 Td (Page trois) Tj ET"})
        Try
            Return Vignettes(pdf)
        Finally
            File.Delete(pdf)
        End Try
    End Function

    Private Shared Function Ouvrir() As frm_SelectionDesPagesEnPdf
        Dim f As New frm_SelectionDesPagesEnPdf
        CType(Membre(f, "BindingSource1"), BindingSource).DataSource = PagesTexte()
        f.Show()
        ' The grid gets its data before the form is shown, and DoEvents lets it lay out and paint
        ' its tiles so hit tests can find them.
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Bouton(f As Object, nom As String) As DevExpress.XtraBars.BarItem
        Return CType(Membre(f, nom), DevExpress.XtraBars.BarItem)
    End Function

    Private Shared Function Vue(f As Object) As DevExpress.XtraGrid.Views.Tile.TileView
        Return CType(Membre(f, "TileView1"), DevExpress.XtraGrid.Views.Tile.TileView)
    End Function

    ' The top left corner of a row's tile, found with the view's hit test as the click handler uses it.
    Private Shared Function Coin(f As frm_SelectionDesPagesEnPdf, ligne As Integer) As Point
        Dim grille = CType(Membre(f, "GridControl1"), Control), tv = Vue(f)
        ' The client area is scanned every 8 pixels, rows then columns, from a 2 pixel margin; the
        ' first point on the row is walked left, then up, one pixel at a time while it stays on
        ' the row. For example a first hit at (58, 10) on a tile starting at (53, 6) ends at (53,
        ' 6).
        For y = 2 To grille.ClientSize.Height - 2 Step 8
            For x = 2 To grille.ClientSize.Width - 2 Step 8
                If tv.CalcHitInfo(New Point(x, y)).RowHandle = ligne Then
                    While tv.CalcHitInfo(New Point(x - 1, y)).RowHandle = ligne : x -= 1 : End While
                    While tv.CalcHitInfo(New Point(x, y - 1)).RowHandle = ligne : y -= 1 : End While
                    Return New Point(x, y)
                End If
            Next
        Next
        ' Reached when no scanned point hits the row, for instance a tile not drawn inside the
        ' grid's client area.
        Throw New Exception("tile " & ligne & " not shown")
    End Function

    Private Shared Function PointTuile(f As frm_SelectionDesPagesEnPdf, ligne As Integer) As Point
        ' 40 pixels in from the corner puts the click well inside the tile rather than on its
        ' edge.
        Return Coin(f, ligne) + New Size(40, 40)
    End Function

    ' A mouse click on the grid: the pointer moves there, then the control gets the button down, up and click.
    Private Shared Sub Cliquer(f As frm_SelectionDesPagesEnPdf, pt As Point, Optional bouton As MouseButtons = MouseButtons.Left)
        Dim grille = CType(Membre(f, "GridControl1"), Control)
        ' The cursor takes screen coordinates while the events below carry the same point in grid
        ' client coordinates.
        Cursor.Position = grille.PointToScreen(pt)
        Application.DoEvents()
        Dim e As New MouseEventArgs(bouton, 1, pt.X, pt.Y, 0)
        For Each m In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            ' These handlers are protected members of Control, so reflection calls them on the
            ' grid itself, in the order a real click raises them, all with the same arguments.
            GetType(Control).GetMethod(m, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grille, {e})
        Next
        Application.DoEvents()
    End Sub

    ' The colour in the tile's margin, as drawn on screen.
    Private Shared Function Fond(f As frm_SelectionDesPagesEnPdf, ligne As Integer) As Color
        Dim grille = CType(Membre(f, "GridControl1"), Control), pt = Coin(f, ligne)
        Using bmp As New Bitmap(grille.Width, grille.Height)
            ' The whole grid is rendered to a bitmap and the pixel 7 pixels in from the tile's
            ' corner is read, so two tiles can be compared by the state they are drawn in.
            grille.DrawToBitmap(bmp, New Rectangle(0, 0, grille.Width, grille.Height))
            Return bmp.GetPixel(pt.X + 7, pt.Y + 7)
        End Using
    End Function

    ' Answers the next window titled so (a dialog or message box) by pressing the button whose text is given,
    ' after filling its file name box when a file is given.
    Private Shared Sub Repondre(titre As String, texteBouton As String, Optional fichier As String = Nothing)
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing while a modal dialog
        ' runs its own message loop; it has to be started before the call that opens the dialog,
        ' as that call only returns once the dialog is answered.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied before looping, and the timer stops at the
                               ' first match, so one window is answered per call.
                               For Each fen As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If fen.Text <> titre Then Continue For
                                   t.Stop()
                                   Dim tous As List(Of Control) = Enfants(fen)
                                   ' The file name box is the first control whose type is exactly
                                   ' ComboBox, not a subclass, with the editable DropDown style.
                                   If fichier IsNot Nothing Then tous.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fichier
                                   ' Ampersands are stripped so a mnemonic such as "&Open" still
                                   ' matches "Open".
                                   tous.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = texteBouton).PerformClick()
                                   Return
                               Next
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub ClicSurUneTuile_PuisTerminer_DonneLesPagesLaisseesEnBaseZero()
        Using f = Ouvrir()
            Assert.Equal(3, Vue(f).DataRowCount)
            Dim garde = Fond(f, 0)
            ' Tile 1 is clicked once and tile 2 twice, toggling tile 2 back; the list then holds
            ' page 2 as a 1-based number, and after Terminer the index 1.
            Cliquer(f, PointTuile(f, 1))
            Cliquer(f, PointTuile(f, 2))
            Cliquer(f, PointTuile(f, 2))
            Assert.Equal({2}, f.Liste_Pages_Supprimer)
            Assert.NotEqual(garde.ToArgb(), Fond(f, 1).ToArgb())
            Assert.Equal(garde.ToArgb(), Fond(f, 2).ToArgb())
            ' The focused tile 2 is kept, so Selectionner is off, while ToutSelectionner is on
            ' because one page is left out.
            Assert.False(Bouton(f, "Selectionner").Enabled)
            Assert.True(Bouton(f, "ToutSelectionner").Enabled)
            CType(Membre(f, "btn_terminer"), Button).PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal({1}, f.Liste_Pages_Supprimer)
        End Using
    End Sub

    <Fact>
    Public Sub DeselectionnerPuisSelectionner_AgissentSurLaTuileFocalisee()
        Using f = Ouvrir()
            ' A right click only focuses tile 2 without toggling it, since page 3 appears only
            ' after the Deselectionner click.
            Cliquer(f, PointTuile(f, 2), MouseButtons.Right)
            Bouton(f, "Deselectionner").PerformClick()
            Assert.Equal({3}, f.Liste_Pages_Supprimer)
            Assert.False(Bouton(f, "Deselectionner").Enabled)
            Assert.True(Bouton(f, "Selectionner").Enabled)
            Assert.NotEqual(Fond(f, 0).ToArgb(), Fond(f, 2).ToArgb())
            Bouton(f, "Selectionner").PerformClick()
            Assert.Empty(f.Liste_Pages_Supprimer)
            Assert.False(Bouton(f, "Selectionner").Enabled)
            Assert.False(Bouton(f, "ToutSelectionner").Enabled)
            Assert.Equal(Fond(f, 0).ToArgb(), Fond(f, 2).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ToutDeselectionnerPuisToutSelectionner()
        Using f = Ouvrir()
            Bouton(f, "ToutDeselectionner").PerformClick()
            Assert.Equal({1, 2, 3}, f.Liste_Pages_Supprimer)
            Assert.False(Bouton(f, "ToutDeselectionner").Enabled)
            Assert.True(Bouton(f, "ToutSelectionner").Enabled)
            Assert.Equal(Fond(f, 0).ToArgb(), Fond(f, 2).ToArgb())
            ' The left-out colour is kept to check that selecting all draws tile 0 differently.
            Dim laissee = Fond(f, 0)
            Bouton(f, "ToutSelectionner").PerformClick()
            Assert.Empty(f.Liste_Pages_Supprimer)
            Assert.False(Bouton(f, "ToutSelectionner").Enabled)
            Assert.True(Bouton(f, "Deselectionner").Enabled)
            Assert.NotEqual(laissee.ToArgb(), Fond(f, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub Zoom_RedimensionneLesTuiles()
        Using f = Ouvrir()
            Dim zoom = CType(Membre(f, "ZoomTrackBarControl1"), TrackBar)
            Dim avant = PointTuile(f, 1)
            zoom.Value = 4
            Assert.Equal(New Size(410, 410), Vue(f).OptionsTiles.ItemSize)
            zoom.Value = 3
            Assert.Equal(New Size(360, 360), Vue(f).OptionsTiles.ItemSize)
            ' DoEvents lets the grid lay out the new tile size before tile 1 is located again, so
            ' its corner differs from the one found before zooming.
            Application.DoEvents()
            Assert.NotEqual(avant, PointTuile(f, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ChangerDeFichier_RendRetryEtLeFichierChoisi()
        Dim autre = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".docx")
        File.WriteAllText(autre, "")
        Using f = Ouvrir()
            ' Disabled first so the assertion below shows that choosing a file enables it again.
            Bouton(f, "btn_supp_formatting").Enabled = False
            Repondre("Sélection du document à importer", "Open", autre)
            Bouton(f, "ChangerFichier").PerformClick()
            Assert.Equal(DialogResult.Retry, f.DialogResult)
            Assert.Equal(autre, f.GetChemin())
            Assert.True(Bouton(f, "btn_supp_formatting").Enabled)
        End Using
        File.Delete(autre)
    End Sub

    <Fact>
    Public Sub EnleverLaMiseEnForme_RendYesEtDesactiveLeBouton()
        Using f = Ouvrir()
            Bouton(f, "btn_supp_formatting").PerformClick()
            Assert.Equal(DialogResult.Yes, f.DialogResult)
            Assert.False(Bouton(f, "btn_supp_formatting").Enabled)
        End Using
    End Sub

    ' Shown as Main shows it: No keeps the screen, Yes ends its modal loop with Cancel.
    <Fact>
    Public Sub Annuler_DemandeConfirmation_PuisRendCancel()
        ' The form is shown with ShowDialog, so the Shown handler runs inside its modal loop and
        ' each click there happens while that loop is alive.
        Using f As New frm_SelectionDesPagesEnPdf
            CType(Membre(f, "BindingSource1"), BindingSource).DataSource = PagesTexte()
            Dim resteOuvert = False
            AddHandler f.Shown, Sub()
                                    ' Each answer is set up just before its click, since the
                                    ' confirmation blocks until answered and the timer stops after
                                    ' answering one window.
                                    Repondre("Annulation", "No")
                                    CType(Membre(f, "btn_annuler"), Button).PerformClick()
                                    ' Recorded here because answering No has to leave the form
                                    ' shown and without a result.
                                    resteOuvert = f.Visible AndAlso f.DialogResult = DialogResult.None
                                    Repondre("Annulation", "Yes")
                                    CType(Membre(f, "btn_annuler"), Button).PerformClick()
                                    ' A loop that Yes did not end is ended with Abort, so the test fails instead of waiting.
                                    If f.DialogResult = DialogResult.None Then f.DialogResult = DialogResult.Abort
                                End Sub
            Assert.Equal(DialogResult.Cancel, f.ShowDialog())
            Assert.True(resteOuvert)
        End Using
    End Sub
End Class
