Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports System.Reflection
Imports DevExpress.XtraRichEdit

' Jobs 8 to 13: the correction screen as Main joins it, on a small .docx with an ambiguity of each kind.
Public Class CorrectionTests
    Private Shared Function CreerDocx(ParamArray lignes As String()) As String
        Dim chemin = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".docx")
        Using d = WordprocessingDocument.Create(chemin, WordprocessingDocumentType.Document)
            d.AddMainDocumentPart().Document = New W.Document(New W.Body(lignes.Select(
                Function(l) New W.Paragraph(New W.Run(New W.Text(l) With {.Space = SpaceProcessingModeValues.Preserve})))))
        End Using
        Return chemin
    End Function

    ''' <summary>Answers each message box shown meanwhile (Mono's MessageBoxForm) and keeps its caption and text.</summary>
    Private Class Reponses
        Implements IDisposable
        Public ReadOnly Vus As New List(Of String)
        Public Reponse As DialogResult = DialogResult.OK
        Private ReadOnly minuterie As New Timer With {.Interval = 20}
        Sub New()
            AddHandler minuterie.Tick, Sub()
                                           For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible).ToList()
                                               Vus.Add(f.Text & ": " & f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                                               f.DialogResult = Reponse
                                           Next
                                       End Sub
            minuterie.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            minuterie.Dispose()
        End Sub
    End Class

    Private Shared Function Ctl(objet As Object, nom As String) As Object
        Return objet.GetType().GetProperty(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(objet)
    End Function

    <Fact>
    Public Sub Explore()
        Dim params As New Class_Parametres_import
        For Each c In ".,-" : params.ListSeparateur.Add(c) : Next
        params.ListLocalisation.AddRange({"LOCALISATION", "LIEU"})
        params.ListSuffixes.AddRange({"A", "B", "C"})
        params.ListPrefixes.AddRange({"Lots n°", "Lot n°", "Lots", "Lot"})
        Dim out As New System.Text.StringBuilder
        Using frm As New frm_CorrecteurDocxEtRtf, boites As New Reponses
            Dim rich As RichEditControl = Ctl(frm, "RichEditControl1")
            Dim panel As User_GestionnaireProbleme = Ctl(frm, "Usr_GestionnaireProbleme1")
            rich.LoadDocument(CreerDocx("1.1 Terrassement", "Travaux de terrassement.", "LOCALISATION", "Bâtiment A",
                "1.2 Fouilles", "Fouilles en rigole.", "1.2 Fouilles", "1.4 Remblais", "Remblais compactés.", "2 Maçonnerie", "2.1.5 Murs", "Murs en parpaing.", "2.2 Enduits"), DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
            Dim doc As New Class_Document(rich.Document, frm.ListErreurs, frm.ListParagraphe)
            doc.Regex_Import = New Class_Regex(params)
            doc.LireErreur(New DevExpress.XtraEditors.ProgressBarControl)
            frm.SetDoc(doc)
            frm.ActualiserHierarchie()
            panel.Charger(frm)
            For Each p In frm.ListParagraphe
                out.AppendLine($"{p.ParagrapheIndex} {p.Type} {p.TextNonRtf}")
            Next
            For Each e In frm.ListErreurs
                out.AppendLine($"ERR {e.ParagrapheIndex} {e.Description} filles={e.Fille.Count}")
            Next
            For Each c In frm.ListCorpusPourHierarchie
                out.AppendLine($"CORPUS {c.ID} pere={c.Pere} {c.CorpsEntier} d={c.Description} l={c.Localisation} amb={c.Possede_Ambiguite}")
            Next
            out.AppendLine(String.Join(vbLf, boites.Vus))
            out.AppendLine($"fatales={doc.ErreurFatales} avert={doc.Avertissement}")
        End Using
        File.WriteAllText("/tmp/treecheck/explore.txt", out.ToString())
    End Sub
End Class
