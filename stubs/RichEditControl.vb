' Stand-in for DevExpress XtraRichEdit's controls: RichEditControl (a real control that paints its Document,
' see RichEditView.vb, following the document's changes and the caret), RichEditDocumentServer (the same
' document without a view), their options, events and enums.
Imports DevExpress.XtraRichEdit.API.Native

Namespace DevExpress.XtraRichEdit

    Public Enum DocumentFormat
        Undefined = 0
        PlainText = 1
        Rtf = 2
        Html = 3
        OpenXml = 4
        Doc = 6
    End Enum

    Public Enum RichEditBookmarkVisibility
        Auto
        Visible
        Hidden
    End Enum

    Public Enum ConflictNameAction
        Keep
        Rename
        Skip
    End Enum

    Public Enum DocumentCapability
        [Default]
        Disabled
        Enabled
        Hidden
    End Enum

    Public Class BookmarkOptions
        Public Property Visibility As RichEditBookmarkVisibility = RichEditBookmarkVisibility.Auto
        Public Property Color As Color = Color.FromArgb(128, 128, 128)
        Public Property ConflictNameResolution As ConflictNameAction = ConflictNameAction.Rename
    End Class

    Public Class DocumentCapabilitiesOptions
        Public Property Bookmarks As DocumentCapability = DocumentCapability.Default
    End Class

    Public Class RichEditControlOptions
        Public ReadOnly Property Bookmarks As New BookmarkOptions
        Public ReadOnly Property DocumentCapabilities As New DocumentCapabilitiesOptions
    End Class

    Public Class AutoCorrectEventArgs
        Inherits EventArgs
        Public Property AutoCorrectInfo As Object
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Property Menu As DevExpress.Utils.Menu.DXSubMenuItem
        Public Property Allow As Boolean = True
    End Class

    ''' A document without a view: load, change, save; page layout and PDF export in RichEditLayout.vb.
    Partial Public Class RichEditDocumentServer
        Implements IDisposable
        Public ReadOnly Property Document As New Document
        Public Sub LoadDocument(path As String)
            Document.LoadFile(path, DocumentFormat.Undefined)
        End Sub
        Public Sub LoadDocument(path As String, format As DocumentFormat)
            Document.LoadFile(path, format)
        End Sub
        Public Sub SaveDocument(path As String, format As DocumentFormat)
            Document.SaveFile(path, format)
        End Sub
        Public ReadOnly Property DocumentLayout As API.Layout.DocumentLayout
            Get
                Return New API.Layout.DocumentLayout(Document)
            End Get
        End Property
        Public Sub ExportToPdf(stream As Stream, options As DevExpress.XtraPrinting.PdfExportOptions)
            RichEditPdfExport.ExportToPdf(Document, stream, options)
        End Sub
        ''' <summary>
        ''' Empty in this stub, so disposing frees nothing, unlike DevExpress, where Dispose
        ''' releases the server and its document.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' The view (painted in RichEditView.vb): the document's paragraphs with their list numbers, character
    ''' formatting, highlights, pictures, bookmarks in Options.Bookmarks.Color while Visible, and the caret.
    ''' While ReadOnly is False, typing changes the document model and raises AutoCorrect.
    Partial Public Class RichEditControl
        Inherits Control
        Private WithEvents Doc As New Document
        Public ReadOnly Property Document As Document
            Get
                Return Doc
            End Get
        End Property
        Public ReadOnly Property Options As New RichEditControlOptions
        Public Property MenuManager As Object
        Public Property [ReadOnly] As Boolean
        Public Event AutoCorrect As EventHandler(Of AutoCorrectEventArgs)
        Public Event PopupMenuShowing As EventHandler(Of PopupMenuShowingEventArgs)

        Public Sub LoadDocument(path As String)
            Doc.LoadFile(path, DocumentFormat.Undefined)
        End Sub
        Public Sub LoadDocument(path As String, format As DocumentFormat)
            Doc.LoadFile(path, format)
        End Sub
        Public Sub SaveDocument(path As String, format As DocumentFormat)
            Doc.SaveFile(path, format)
        End Sub

        Private Sub DocChanged() Handles Doc.Changed
            LayoutDirty = True
            Invalidate()
        End Sub
        Private Sub CaretMoved() Handles Doc.CaretMoved
            Invalidate()
        End Sub

        Friend Sub RaiseAutoCorrect()
            RaiseEvent AutoCorrect(Me, New AutoCorrectEventArgs)
        End Sub

        ' A right click offers the view's menu to PopupMenuShowing handlers, which may empty it.
        Friend Sub ShowPopup(location As Point)
            ' This stub's menu holds only a Copier item, which copies the whole document's text.
            ' DevExpress offers its editing commands here, and its Copy acts on the selection.
            Dim menu As New DevExpress.Utils.Menu.DXSubMenuItem
            Dim copy As New DevExpress.Utils.Menu.DXMenuItem("Copier")
            AddHandler copy.Click, Sub() Clipboard.SetText(Doc.GetText(Doc.Range))
            menu.Items.Add(copy)
            Dim e As New PopupMenuShowingEventArgs With {.Menu = menu}
            RaiseEvent PopupMenuShowing(Me, e)
            If Not e.Allow OrElse menu.Items.Count = 0 Then Return
            Dim cm As New ContextMenuStrip
            For Each it In menu.Items
                Dim item As DevExpress.Utils.Menu.DXMenuItem = it
                cm.Items.Add(item.Caption, Nothing, Sub() item.PerformClick())
            Next
            cm.Show(Me, location)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit.Design
    Public Class RepositoryItemRichEditFontSizeEdit
        Inherits DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Public Property Control As Object
    End Class
End Namespace

Namespace DevExpress.XtraRichEdit.Commands
    Friend Module CommandsNamespace
    End Module
End Namespace
