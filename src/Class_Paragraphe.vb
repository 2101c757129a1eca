''' <summary>
''' Holds one paragraph of the imported document: its index, its range in the rich edit document,
''' its classification and the error found on it, if any. It owns that error and disposes it along
''' with itself.
''' </summary>
Public Class Class_Paragraphe
    Implements IDisposable
#Region "Declaration"
    Private m_paragraphe_index As Integer
    Private m_paragraphe_range As DevExpress.XtraRichEdit.API.Native.DocumentRange
    Private m_Type As TypePossibleParagraphe
    Private m_Erreur As Class_Erreur
    Private m_text As String
#End Region
#Region "Constructeur"
    Public Sub New(ParIndex As Integer, ParRange As DevExpress.XtraRichEdit.API.Native.DocumentRange, TypePossibleParagraphe As TypePossibleParagraphe, Erreur As Class_Erreur, ByRef Text As String)
        m_Type = TypePossibleParagraphe
        m_Erreur = Erreur
        m_text = Text
        m_paragraphe_index = ParIndex
        m_paragraphe_range = ParRange
    End Sub
    ''' <summary>
    ''' Used for paragraphs without an error, so Erreur stays Nothing.
    ''' </summary>
    Public Sub New(ParIndex As Integer, ParRange As DevExpress.XtraRichEdit.API.Native.DocumentRange, TypePossibleParagraphe As TypePossibleParagraphe, ByRef Text As String)
        m_Type = TypePossibleParagraphe
        m_Erreur = Nothing
        m_text = Text
        m_paragraphe_index = ParIndex
        m_paragraphe_range = ParRange
    End Sub
#End Region
#Region "Getter/Setter"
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
    Public Property Type As TypePossibleParagraphe
        Get
            Return m_Type
        End Get
        Set(value As TypePossibleParagraphe)
            m_Type = value
        End Set
    End Property
    Public Property Erreur As Class_Erreur
        Get
            Return m_Erreur
        End Get
        Set(value As Class_Erreur)
            m_Erreur = value
        End Set
    End Property
    Public Property TextNonRtf As String
        Get
            Return m_text
        End Get
        Set(value As String)
            m_text = value
        End Set
    End Property
#End Region
#Region "Fonctions"
    ''' <summary>
    ''' Removes the leading zeros from each number of a heading. For example, "01.02" gives "1.2",
    ''' while "10.5" is unchanged because zeros are dropped only at the start or right after a
    ''' point, and only when a digit follows: "1.0.2" keeps its zero part. Titre is only read. An
    ''' empty or all-zero title returns "0".
    ''' </summary>
    Public Shared Function FiltrerTitreParagraphe(ByRef Titre As String)
        Dim beginWithPoint As Boolean = True
        'remove the leading zeros of each number in the title
        Dim newTitle As String = ""
        For i As Integer = 0 To Titre.Length - 1
            ' The length test leaves out the last character, so a single zero ending the title is
            ' kept: "1.0" stays "1.0".
            If Titre(i) = "." AndAlso i + 1 < Titre.Length - 1 AndAlso Titre(i + 1) = "0" Then
                beginWithPoint = True
                newTitle = newTitle & Titre(i)
            ElseIf beginWithPoint AndAlso Titre(i) = "0" AndAlso i + 1 < Titre.Length AndAlso Char.IsDigit(Titre(i + 1)) Then
            Else
                newTitle = newTitle & Titre(i)
                beginWithPoint = False
            End If
        Next
        If newTitle = "" Then Return "0"
        Return newTitle
    End Function
#End Region
#Region "IDisposable Support"
    Private disposedValue As Boolean 'Détecter les appels redondants

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' A second call does nothing, so the owned error is disposed only once.
        If Not Me.disposedValue Then
            m_Type = Nothing
            If m_Erreur IsNot Nothing Then m_Erreur.Dispose()
            m_text = Nothing
            m_paragraphe_index = Nothing
            m_paragraphe_range = Nothing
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
    ''' Titre, TitreAncrer and TitreCorrige are the types Class_Erreur.Ancrer treats as headings
    ''' when it looks for the next one.
    ''' </summary>
    Public Enum TypePossibleParagraphe
        Titre = 1
        TitreErrone = 2
        Localisation = 3
        Descriptif = 4
        Ignorer = 5
        TitreAncrer = 6
        TitreCorrige = 7
    End Enum
End Class
