' Pairs a page number of a PDF shown in a DevExpress PdfViewer with a bitmap of that page.
' SetThumbnailImage sizes the bitmap from the viewer's page size and the screen resolution. The
' image is disposed with the object.
Imports DevExpress.XtraPdfViewer
Imports System.Drawing
Imports System.Windows.Forms

Public Class Class_PdfThumb
    Implements IDisposable

#Region "Attributs"
    Private m_nupage As Integer
    Private m_thumbnail As Image
#End Region

#Region "Proprietes"
    Public Property PageNumber As Integer
        Get
            Return Me.m_nupage
        End Get
        Set(value As Integer)
            Me.m_nupage = value
        End Set
    End Property

    ''' <summary>
    ''' Only SetThumbnailImage assigns this, through the private setter.
    ''' </summary>
    Public Property Thumbnail As Image
        Get
            Return Me.m_thumbnail
        End Get
        Private Set(value As Image)
            Me.m_thumbnail = value
        End Set
    End Property

#End Region

#Region "Constructeur"
    Public Sub New()

    End Sub

    Public Sub New(ByVal NuPage As Integer, ByVal Thumb As PdfViewer)
        ' PageNumber must be set before SetThumbnailImage runs, because that method reads it to
        ' choose the page.
        PageNumber = NuPage
        SetThumbnailImage(Thumb)
    End Sub
#End Region

#Region "Methode"
    Public Sub SetThumbnailImage(ByRef DocumentViewer As PdfViewer)
        Dim Wid As Integer = 0
        Dim Width As Integer = 0
        Dim Height As Integer = 0

        Using GraphS As Graphics = DocumentViewer.CreateGraphics()
            Wid = DocumentViewer.GetPageSize(PageNumber).Width

            Dim Hei As Integer = DocumentViewer.GetPageSize(PageNumber).Height
            ' Each side is the page size times the screen DPI, halved: a width of 8 at 96 DPI
            ' gives 384. Only the larger of width and height is passed to CreateBitmap.
            Width = (Wid * CInt(GraphS.DpiX)) / 2
            Height = (Hei * CInt(GraphS.DpiY)) / 2
            Thumbnail = DocumentViewer.CreateBitmap(PageNumber, Math.Max(Width, Height))
        End Using

    End Sub
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Pour détecter les appels redondants

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            ' The bitmap is freed here, so a Thumbnail reference taken earlier must not be used
            ' after Dispose.
            If Thumbnail IsNot Nothing Then Thumbnail.Dispose()
            PageNumber = Nothing
        End If
        Me.disposedValue = True
    End Sub

#End Region

End Class
