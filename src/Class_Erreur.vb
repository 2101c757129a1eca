''' <summary>
''' Records one problem found on a heading paragraph of a DevExpress rich-edit document: its kind,
''' the paragraph's index and range, an optional bookmark and a list of child errors. Ignorer and
''' Ancrer settle the error against the Class_Document counters and change the paragraph's type.
''' Ancrer also searches forward for the next valid heading and has the document re-check the
''' paragraphs in between. TitleGotParent tells whether the heading's parent number appears earlier
''' in the document. Both settling methods read Fille.Count, so Fille has to hold a list, even an
''' empty one, before they are called.
''' </summary>
Public Class Class_Erreur
    Implements IDisposable
#Region "Declaration"
    Private m_lieu As DevExpress.XtraRichEdit.API.Native.Bookmark
    Private m_description As DescriptionPossible
    Private m_paragraphe_index As Integer
    Private m_paragraphe_range As DevExpress.XtraRichEdit.API.Native.DocumentRange
    ''' <summary>
    ''' Child errors; when this list has any entries, Ignorer and Ancrer leave the document's
    ''' counters unchanged, and Dispose disposes each entry.
    ''' </summary>
    Private m_fille As List(Of Class_Erreur)
    Private m_estFille As Boolean
#End Region
#Region "Constructeur"
    Public Sub New(_Bookmark As DevExpress.XtraRichEdit.API.Native.Bookmark, _DescriptionPossible As DescriptionPossible, ParIndex As Integer, ParRange As DevExpress.XtraRichEdit.API.Native.DocumentRange, Fille As List(Of Class_Erreur), EstFille As Boolean)
        m_lieu = _Bookmark
        m_description = _DescriptionPossible
        m_fille = Fille
        m_estFille = EstFille
        m_paragraphe_index = ParIndex
        m_paragraphe_range = ParRange
    End Sub
    ''' <summary>
    ''' Same as the first constructor but without a bookmark, so Lieu stays Nothing until set.
    ''' </summary>
    Public Sub New(_DescriptionPossible As DescriptionPossible, ParIndex As Integer, ParRange As DevExpress.XtraRichEdit.API.Native.DocumentRange, Fille As List(Of Class_Erreur), EstFille As Boolean)
        m_description = _DescriptionPossible
        m_fille = Fille
        m_estFille = EstFille
        m_paragraphe_index = ParIndex
        m_paragraphe_range = ParRange
    End Sub
#End Region
#Region "Getter/Setter"
    Public Property Lieu As DevExpress.XtraRichEdit.API.Native.Bookmark
        Get
            Return m_lieu
        End Get
        Set(value As DevExpress.XtraRichEdit.API.Native.Bookmark)
            m_lieu = value
        End Set
    End Property
    Public Property Description As DescriptionPossible
        Get
            Return m_description
        End Get
        Set(value As DescriptionPossible)
            m_description = value
        End Set
    End Property
    Public Property ParagrapheIndex As Integer
        Get
            Return m_paragraphe_index
        End Get
        Set(value As Integer)
            m_paragraphe_index = value
        End Set
    End Property
    Public Property ParagrapheRange As DevExpress.XtraRichEdit.API.Native.DocumentRange
        Get
            Return m_paragraphe_range
        End Get
        Set(value As DevExpress.XtraRichEdit.API.Native.DocumentRange)
            m_paragraphe_range = value
        End Set
    End Property
    Public Property Fille As List(Of Class_Erreur)
        Get
            Return m_fille
        End Get
        Set(value As List(Of Class_Erreur))
            m_fille = value
        End Set
    End Property
    Public Property EstFille As Boolean
        Get
            Return m_estFille
        End Get
        Set(value As Boolean)
            m_estFille = value
        End Set
    End Property
#End Region
#Region "Method"
    ''' <summary>
    ''' With no children, one warning is taken off for DecalageTitrePrecedent, or one fatal error
    ''' for the two other kinds; ParagrapheIndex must be a valid index into ListParagraphe.
    ''' </summary>
    Public Sub Ignorer(Document As Class_Document)
        If Fille.Count = 0 Then
            If Description = DescriptionPossible.DecalageTitrePrecedent Then
                Document.Avertissement = Document.Avertissement - 1
            ElseIf Description = DescriptionPossible.TitreIdentiquePrecedent Then
                Document.ErreurFatales = Document.ErreurFatales - 1
            ElseIf Description = DescriptionPossible.ParentIntrouvable Then
                Document.ErreurFatales = Document.ErreurFatales - 1
            Else
                MessageErreur("Le type d'erreur n'existe pas et ne peut donc pas être ignoré", "Class_Erreur", System.Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
            End If
        End If
        ' Runs for every kind and child count, so the paragraph is marked ignored even after the
        ' unknown-kind message.
        Document.ListParagraphe.Item(ParagrapheIndex).Type = Class_Paragraphe.TypePossibleParagraphe.Ignorer
    End Sub
    Public Sub Ancrer(Document As Class_Document, ByRef Progressbar As DevExpress.XtraEditors.ProgressBarControl)
        If Fille.Count = 0 Then
            If Description = DescriptionPossible.DecalageTitrePrecedent Then
                Document.Avertissement = Document.Avertissement - 1
                ' Only the offset warning clears the paragraph's error link; the two fatal kinds
                ' keep it attached.
                Document.ListParagraphe.Item(ParagrapheIndex).Erreur = Nothing
            ElseIf Description = DescriptionPossible.TitreIdentiquePrecedent Then
                Document.ErreurFatales = Document.ErreurFatales - 1
            ElseIf Description = DescriptionPossible.ParentIntrouvable Then
                Document.ErreurFatales = Document.ErreurFatales - 1
            Else
                MessageErreur("Le type d'erreur n'existe pas et ne peut donc pas être ancré", "Class_Erreur", System.Reflection.MethodBase.GetCurrentMethod.Name, MessageBoxIcon.Error, Nothing)
            End If
        End If
        ' The search starts just after the error's paragraph and stops at the first Titre,
        ' TitreAncrer or TitreCorrige paragraph that IsParagraphValid accepts against the error's
        ' text.
        Dim index As Integer = ParagrapheIndex
        Dim stop_ As Boolean = False
        ' The bound comes from the rich-edit paragraph count while ListParagraphe is indexed, so
        ' both must have the same length. If no heading qualifies, index ends on the last
        ' paragraph: an error at 4 in a 10-paragraph document ends at 9.
        While index < Document.DocumentRichEdit.Paragraphs.Count - 1 AndAlso Not stop_
            index = index + 1
            If Document.ListParagraphe.Item(index).Type = Class_Paragraphe.TypePossibleParagraphe.Titre OrElse Document.ListParagraphe.Item(index).Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer OrElse Document.ListParagraphe.Item(index).Type = Class_Paragraphe.TypePossibleParagraphe.TitreCorrige Then
                If Document.IsParagraphValid(Document.ListParagraphe.Item(ParagrapheIndex).TextNonRtf, Document.ListParagraphe.Item(index).TextNonRtf) Then
                    stop_ = True
                End If
            End If
        End While
        ' Re-checks only the span from the error's paragraph to the heading found, not the whole
        ' document.
        Document.LireErreurPartiel(Progressbar, Document.ListParagraphe.Item(ParagrapheIndex), Document.ListParagraphe.Item(index), Document.ListParagraphe)
        ' Set after the partial check, so LireErreurPartiel still sees the paragraph's earlier
        ' type.
        Document.ListParagraphe.Item(ParagrapheIndex).Type = Class_Paragraphe.TypePossibleParagraphe.TitreAncrer
    End Sub
    ''' <summary>
    ''' True when this heading's number, cut at its last separator, equals the heading number
    ''' matched in some earlier paragraph; false when the text has no heading number or no
    ''' separator.
    ''' </summary>
    Public Function TitleGotParent(Doc As Class_Document) As Boolean
        If Doc.Regex_Import.RegexTestTitre.IsMatch(Doc.DocumentRichEdit.GetText(ParagrapheRange, Doc.OptionText)) Then

            Dim ParentTitle As String = Doc.Regex_Import.RegexTestTitre.Match(Doc.DocumentRichEdit.GetText(ParagrapheRange, Doc.OptionText)).ToString

            If Doc.Regex_Import.Parametres.ListSeparateur.Count > 0 Then
                Dim separateur As String = ""
                For i As Integer = 0 To Doc.Regex_Import.Parametres.ListSeparateur.Count - 1
                    ' A separator at position 0 is not counted, and the one occurring last in the
                    ' title wins. With "." and "-" in "2.3-1", "." is at 1 and "-" at 3, so "-" is
                    ' chosen and the parent becomes "2.3".
                    If ParentTitle.LastIndexOf(Doc.Regex_Import.Parametres.ListSeparateur.Item(i)) > 0 Then
                        If separateur = "" OrElse ParentTitle.LastIndexOf(separateur) < ParentTitle.LastIndexOf(Doc.Regex_Import.Parametres.ListSeparateur.Item(i)) Then
                            separateur = Doc.Regex_Import.Parametres.ListSeparateur.Item(i)
                        End If
                    End If
                Next
                ' No separator means the heading has no parent level to look for.
                If separateur = "" Then Return False
                ParentTitle = ParentTitle.Substring(0, ParentTitle.LastIndexOf(separateur))
            Else
                Return False
            End If

            ' Only paragraphs before this one are compared, so a parent appearing later is not
            ' found.
            For index As Integer = 0 To ParagrapheIndex - 1
                Dim match As System.Text.RegularExpressions.Match = Doc.Regex_Import.RegexTestTitre.Match(Doc.DocumentRichEdit.GetText(Doc.ListParagraphe.Item(index).ParagrapheRange, Doc.OptionText))

                If ParentTitle = match.ToString Then
                    Return True
                End If
            Next
            Return False
        End If
        Return False
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' A second call does nothing; each child's Dispose runs before this error's own fields are
        ' cleared.
        If Not Me.disposedValue Then
            m_lieu = Nothing
            m_description = Nothing
            For Each objItem As Class_Erreur In m_fille
                objItem.Dispose()
            Next
            m_estFille = Nothing
            m_paragraphe_range = Nothing
            m_paragraphe_index = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Clôture l'objet courant et libère toutes les ressources associées à l'opération.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ne modifiez pas ce code. Insérez le code de nettoyage dans Dispose(bSupprimer) ci-dessus.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


    ''' <summary>
    ''' In Ignorer and Ancrer, DecalageTitrePrecedent is counted as a warning and the other two
    ''' kinds as fatal errors.
    ''' </summary>
    Public Enum DescriptionPossible
        DecalageTitrePrecedent = 1
        TitreIdentiquePrecedent = 2
        ParentIntrouvable = 3
    End Enum
End Class
