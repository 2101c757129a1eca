Imports System.Reflection
Imports Microsoft.Win32

' Job 6: the Options page of the page selection screen opens frm_Options; Valider stores its values in the
' import parameters and the settings store, where Main reads them at the next start; Annuler changes neither.
' The settings key is emptied for each test and put back as it was afterwards.
Public Class OptionsTests
    Implements IDisposable

    ''' <summary>
    ''' Settings key under the current user; the constructor empties it, each test writes to it
    ''' through the dialog or Registre, and Dispose puts it back.
    ''' </summary>
    Private Const Cle As String = "SOFTWARE\TALSAVAN\MultiDoc12\Options\Import"
    ''' <summary>
    ''' Snapshot taken before each test: subkey name to its "Parametres" value, or Nothing when that
    ''' subkey had no such value.
    ''' </summary>
    Private ReadOnly _avant As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Evaluated before the constructor body deletes anything; when the vendor key did not exist
    ''' yet, Dispose removes the whole vendor tree so the current user's hive is left as it was
    ''' found.
    ''' </summary>
    Private ReadOnly _neuf As Boolean = Registry.CurrentUser.OpenSubKey("SOFTWARE\TALSAVAN") Is Nothing

    Public Sub New()
        ' A missing key leaves the snapshot empty, so Dispose recreates nothing.
        Using k = Registry.CurrentUser.OpenSubKey(Cle)
            If k IsNot Nothing Then
                For Each n In k.GetSubKeyNames()
                    Using s = k.OpenSubKey(n) : _avant(n) = s.GetValue("Parametres") : End Using
                Next
            End If
        End Using
        ' Passing False makes a missing key no error; every test then starts from the defaults
        ' AuDemarrage falls back to, such as "LOCALISATION/LIEU" for the zones.
        Registry.CurrentUser.DeleteSubKeyTree(Cle, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes whatever the test wrote before restoring, so values added by a test never
        ' survive next to the restored ones.
        Registry.CurrentUser.DeleteSubKeyTree(If(_neuf, "SOFTWARE\TALSAVAN", Cle), False)
        For Each kv In _avant
            Using k = Registry.CurrentUser.CreateSubKey(Cle & "\" & kv.Key)
                ' The subkey is recreated even when it held no "Parametres" value, and the value
                ' is written back only when there was one.
                If kv.Value IsNot Nothing Then k.SetValue("Parametres", kv.Value)
            End Using
        Next
    End Sub

    ' The settings as Main reads them at a start: same keys, same defaults, lists split on "/",
    ' separators one a character.
    Private Shared Function AuDemarrage() As Class_Parametres_import
        Dim reg As New Registre.Registre(True), r = Cle & "\"
        Dim p As New Class_Parametres_import With {
            .Lire_tableau = reg.Lire(r & "Lire_tableau", "Parametres", "false", Nothing),
            .Lire_casse = reg.Lire(r & "Lire_casse", "Parametres", "false", Nothing),
            .Lire_Prefixes = reg.Lire(r & "Lire_Prefixes", "Parametres", "true", Nothing),
            .Supprimer_Field = reg.Lire(r & "Supprimer_field", "Parametres", "true", Nothing),
            .Chemin_Sauvegarde = reg.Lire(r & "chemin_sauvegarde", "Parametres", "", Nothing),
            .Lire_Suffixes = reg.Lire(r & "Lire_Suffixes", "Parametres", "false", Nothing)}
        ' Each character of the stored string is one separator: the default ".,-" gives '.', ','
        ' and '-', and ".-;" gives '.', '-' and ';'.
        For Each c As Char In reg.Lire(r & "separateur", "Parametres", ".,-", Nothing) : p.ListSeparateur.Add(c) : Next
        ' String.Split on "/" turns "LOCALISATION/LIEU" into two entries; a stored empty string
        ' would give one empty entry.
        p.ListLocalisation.AddRange(reg.Lire(r & "localisation", "Parametres", "LOCALISATION/LIEU", Nothing).Split("/"c))
        p.ListSuffixes.AddRange(reg.Lire(r & "Suffixes", "Parametres", "A/B/C", Nothing).Split("/"c))
        p.ListPrefixes.AddRange(reg.Lire(r & "ListPrefixes", "Parametres", "Lots n°/Lot n°/Lots/Lot", Nothing).Split("/"c))
        Return p
    End Function

    ' The tab page a user opens before working a list.
    Private Shared Sub Onglet(o As frm_Options, page As String)
        ' DoEvents lets the tab change be processed before the test types into that page's
        ' controls.
        CType(Membre(o, "XtraTabControl1"), DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(Membre(o, page), DevExpress.XtraTab.XtraTabPage)
        Application.DoEvents()
    End Sub

    ' Typing at the end of a field, one key at a time.
    Private Shared Sub Taper(o As frm_Options, champ As String, texte As String)
        Dim t = CType(Membre(o, champ), TextBox)
        ' Each character is appended separately so every keystroke raises its own TextChanged,
        ' letting the dialog refuse one character while keeping the rest: "Zone" then "2" leaves
        ' "Zone".
        For Each c In texte : t.Text &= c : Next
    End Sub

    Private Shared Sub Cliquer(o As frm_Options, bouton As String)
        CType(Membre(o, bouton), Button).PerformClick()
    End Sub

    Private Shared Function Rouge(o As frm_Options, label As String) As Boolean
        ' The warning label's visibility tells whether the last keystroke was refused.
        Return CType(Membre(o, label), Control).Visible
    End Function

    ' What a list's grid shows, row by row.
    Private Shared Function Grille(o As frm_Options, vue As String) As String()
        Dim v = CType(Membre(o, vue), DevExpress.XtraGrid.Views.Grid.GridView)
        ' Reads the first column of each data row, in grid order, as strings.
        Return Enumerable.Range(0, v.DataRowCount).Select(Function(i) CStr(v.GetRowCellValue(i, v.Columns(0)))).ToArray()
    End Function

    ' Removes an entry as a user does: chosen in the combo, then the remove button.
    Private Shared Sub Enlever(o As frm_Options, combo As String, texte As String, bouton As String)
        Dim c = CType(Membre(o, combo), ComboBox)
        ' IndexOf gives -1 for a text not in the list, which leaves the combo with no selection
        ' before the click.
        c.SelectedIndex = c.Items.IndexOf(texte)
        Cliquer(o, bouton)
    End Sub

    ' The selection form holding the parameters read at start; its Options ribbon tab is chosen and its
    ' Options button clicked, and agir works the dialog once it shows. The form is returned open.
    Private Shared Function Options(agir As Action(Of frm_Options)) As frm_SelectionDesPagesEnPdf
        ' Building the form with the settings read at start mirrors how Main hands them over, so
        ' the dialog shows stored values.
        Dim f As New frm_SelectionDesPagesEnPdf With {.Parametres_Import = AuDemarrage()}
        f.Show()
        Application.DoEvents()
        Dim erreur As Exception = Nothing, vu = False
        ' A Windows Forms timer ticks on the UI thread, so agir can only run while a message loop
        ' is pumping: during DoEvents or while the clicked button keeps the dialog open.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim o = Application.OpenForms.OfType(Of frm_Options).FirstOrDefault()
                               ' Ticks before the dialog exists or is shown do nothing and the
                               ' timer keeps polling every 50 ms.
                               If o Is Nothing OrElse Not o.Visible Then Return
                               ' Stopping before running agir keeps a later tick from working the
                               ' same dialog again.
                               t.Stop()
                               vu = True
                               Try
                                   agir(o)
                               Catch ex As Exception
                                   ' The failure is kept and the dialog closed so the click
                                   ' returns; it is rethrown below with the original as inner
                                   ' exception.
                                   erreur = ex
                                   o.Close()
                               End Try
                           End Sub
        t.Start()
        ' Single throws unless the ribbon holds exactly one TabControl, and the next line likewise
        ' needs exactly one tab titled "Options".
        Dim tabs = CType(Membre(f, "RibbonControl1"), Control).Controls.OfType(Of TabControl).Single()
        tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage).Single(Function(p) p.Text = "Options")
        Application.DoEvents()
        Enfants(tabs.SelectedTab).OfType(Of Button).Single(Function(b) b.Text = "Options").PerformClick()
        ' Disposed whether or not a tick ever fired.
        t.Dispose()
        If erreur IsNot Nothing Then Throw New Exception("dans le dialogue", erreur)
        ' False means the dialog never became visible, so agir never ran and none of its
        ' assertions were checked.
        Assert.True(vu)
        Return f
    End Function

    <Fact>
    Public Sub Localisation_ZoneAjoutee_ChiffreRefuse_Valider_LueAuDemarrageSuivant()
        Using f = Options(Sub(o)
                              Onglet(o, "page_localisation")
                              Assert.Equal({"LOCALISATION", "LIEU"}, Grille(o, "GridView1"))
                              Taper(o, "text_add_localisation", "Zone")
                              Assert.False(Rouge(o, "lab_interdit_localisation"))
                              ' A digit shows the warning and is dropped, as the next two
                              ' assertions check.
                              Taper(o, "text_add_localisation", "2")
                              Assert.True(Rouge(o, "lab_interdit_localisation"))
                              Assert.Equal("Zone", CType(Membre(o, "text_add_localisation"), TextBox).Text)
                              Cliquer(o, "btn_Add_localisation")
                              Assert.Equal({"LOCALISATION", "LIEU", "Zone"}, Grille(o, "GridView1"))
                              ' Removing "LIEU" from the defaults while keeping the added "Zone"
                              ' checks that removal and addition combine in one session.
                              Enlever(o, "combo_localisation", "LIEU", "btn_Remove_localisation")
                              Assert.Equal({"LOCALISATION", "Zone"}, Grille(o, "GridView1"))
                              Cliquer(o, "btn_terminer")
                          End Sub)
            ' After btn_terminer the selection form's own parameters already hold the edited list.
            Assert.Equal({"LOCALISATION", "Zone"}, f.Parametres_Import.ListLocalisation)
        End Using
        ' Read back from the settings store as Main would at its next start.
        Dim lu = AuDemarrage()
        Assert.Equal({"LOCALISATION", "Zone"}, lu.ListLocalisation)
        ' A pattern built from the stored list recognises the added zone as a location title.
        Assert.True(New Class_Regex(lu).RegexTitreLocalisation.IsMatch("Zone :"))
        Assert.False(New Class_Regex(lu).RegexTitreLocalisation.IsMatch("Lieu :"))
    End Sub

    ' A separator is one character that is neither a letter nor a digit; they are stored as one string.
    <Fact>
    Public Sub Separateurs_PointVirguleAjoute_LettreEtChiffreRefuses()
        Using f = Options(Sub(o)
                              Onglet(o, "page_separateurs")
                              Taper(o, "champ_sep", "a")
                              Assert.True(Rouge(o, "lab_interdit_sep"))
                              Taper(o, "champ_sep", "5")
                              ' Letters and digits alike are refused, so after "a" and "5" the
                              ' field is still empty.
                              Assert.Equal("", CType(Membre(o, "champ_sep"), TextBox).Text)
                              Taper(o, "champ_sep", ";")
                              Assert.False(Rouge(o, "lab_interdit_sep"))
                              Cliquer(o, "btn_add_sep")
                              ' The default ".,-" loses "," and gains ";" at the end, giving ".",
                              ' "-", ";".
                              Enlever(o, "combo_sep", ",", "btn_remove_sep")
                              Assert.Equal({".", "-", ";"}, Grille(o, "GridView2"))
                              Cliquer(o, "btn_terminer")
                          End Sub)
            Assert.Equal({".", "-", ";"}, f.Parametres_Import.ListSeparateur)
        End Using
        ' Separators are stored concatenated with no delimiter, one character each.
        Assert.Equal(".-;", New Registre.Registre(True).Lire(Cle & "\separateur", "Parametres", "", Nothing))
        Dim r As New Class_Regex(AuDemarrage())
        ' Each separator is escaped and the three are joined with "|".
        Assert.Equal("\.|\-|\;", r.EnsembleSeparateurs)
    End Sub

    ' Prefixes and suffixes refuse a text ending in "/", the list delimiter of the settings store.
    <Fact>
    Public Sub PrefixesEtSuffixes_BarreFinaleRefusee_ListesJointesParBarre()
        Using f = Options(Sub(o)
                              Onglet(o, "page_prefixes")
                              ' The trailing "/" is refused and dropped, so "Tranche" is what gets
                              ' added.
                              Taper(o, "TextEdit_add_prefixes", "Tranche/")
                              Assert.True(Rouge(o, "lab_int_prefixes"))
                              Assert.Equal("Tranche", CType(Membre(o, "TextEdit_add_prefixes"), TextBox).Text)
                              Cliquer(o, "SimpleButton_add_prefixes")
                              ' "Lots" leaves the four defaults and "Tranche" is appended after
                              ' the remaining three.
                              Enlever(o, "combo_prefixes", "Lots", "SimpleButton_remove_prefixes")
                              Onglet(o, "page_suffixes")
                              ' The suffix page applies the same rule: "D/" is added as "D".
                              Taper(o, "TextEdit1", "D/")
                              Assert.True(Rouge(o, "LabelControl12"))
                              Cliquer(o, "SimpleButton2")
                              Enlever(o, "ComboBoxEdit1", "A", "SimpleButton1")
                              Assert.Equal({"B", "C", "D"}, Grille(o, "GridView4"))
                              Cliquer(o, "btn_terminer")
                          End Sub)
            Assert.Equal({"Lots n°", "Lot n°", "Lot", "Tranche"}, f.Parametres_Import.ListPrefixes)
        End Using
        Dim reg As New Registre.Registre(True)
        ' Both lists are stored joined with "/", in grid order.
        Assert.Equal("Lots n°/Lot n°/Lot/Tranche", reg.Lire(Cle & "\ListPrefixes", "Parametres", "", Nothing))
        Assert.Equal("B/C/D", reg.Lire(Cle & "\Suffixes", "Parametres", "", Nothing))
        Assert.Equal({"B", "C", "D"}, AuDemarrage().ListSuffixes)
    End Sub

    ' The check boxes and the save folder show the values read at start, and Valider stores the changes.
    <Fact>
    Public Sub CasesEtDossier_Valider_LusAuDemarrageSuivant()
        ' Written beforehand so the dialog has to show a stored value that differs from its
        ' default "false".
        Call New Registre.Registre(True).Ecrire(Cle & "\Lire_tableau", "Parametres", "True")
        Using f = Options(Sub(o)
                              ' The other boxes show the defaults: prefixes and field removal on,
                              ' case off.
                              Assert.True(CType(Membre(o, "check_tableau"), CheckBox).Checked)
                              Assert.True(CType(Membre(o, "check_prefixes"), CheckBox).Checked)
                              Assert.True(CType(Membre(o, "check_supp_field"), CheckBox).Checked)
                              Assert.False(CType(Membre(o, "check_casse"), CheckBox).Checked)
                              CType(Membre(o, "check_casse"), CheckBox).Checked = True
                              CType(Membre(o, "check_suffixes"), CheckBox).Checked = True
                              CType(Membre(o, "check_prefixes"), CheckBox).Checked = False
                              CType(Membre(o, "check_supp_field"), CheckBox).Checked = False
                              ' The save folder is taken as typed, with no check shown here.
                              CType(Membre(o, "texte_chemin_sauvegarde"), TextBox).Text = "/tmp/sauvegardes"
                              Cliquer(o, "btn_terminer")
                          End Sub)
            Assert.True(f.Parametres_Import.Lire_casse)
            Assert.Equal("/tmp/sauvegardes", f.Parametres_Import.Chemin_Sauvegarde)
        End Using
        Dim lu = AuDemarrage()
        Assert.True(lu.Lire_tableau)
        Assert.True(lu.Lire_casse)
        Assert.True(lu.Lire_Suffixes)
        Assert.False(lu.Lire_Prefixes)
        Assert.False(lu.Supprimer_Field)
        Assert.Equal("/tmp/sauvegardes", lu.Chemin_Sauvegarde)
    End Sub

    <Fact>
    Public Sub Annuler_NeChangeNiLesParametresNiLeRegistre()
        Using f = Options(Sub(o)
                              Taper(o, "text_add_localisation", "Zone")
                              Cliquer(o, "btn_Add_localisation")
                              CType(Membre(o, "check_casse"), CheckBox).Checked = True
                              ' Edits to a list and a check box are made first, then dropped by
                              ' Annuler.
                              Cliquer(o, "btn_annuler")
                          End Sub)
            Assert.Equal({"LOCALISATION", "LIEU"}, f.Parametres_Import.ListLocalisation)
            Assert.False(f.Parametres_Import.Lire_casse)
        End Using
        ' The constructor deleted the key, so its absence proves Annuler wrote nothing to the
        ' store.
        Assert.Null(Registry.CurrentUser.OpenSubKey(Cle))
    End Sub
End Class
