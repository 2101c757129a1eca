' Stand-in for the DevExpress RichEditControl's view: lays out and paints the document model (RichEditModel.vb)
' itself, since a Mono RichTextBox shows no background colours. Paragraphs wrap to the width, list numbers are
' drawn before the text, table paragraphs are indented with a bar, pictures are drawn at their size.
Imports DevExpress.XtraRichEdit.API.Native

Namespace DevExpress.XtraRichEdit

    Partial Public Class RichEditControl
        Private Class Piece
            Public X, W As Single
            Public Text As String
            Public Pos As Integer = -1        ' model position of the first character; -1 for a list number
            Public Font As Font
            Public Fore, Back As Color
            Public Img As Image
        End Class
        Private Class LineBox
            Public Y, H As Single
            Public Pieces As New List(Of Piece)
            Public FirstPos, EndPos As Integer   ' model positions covered: FirstPos .. EndPos (the mark or break)
            Public EndX As Single
            Public Bar As Boolean
        End Class

        Friend LayoutDirty As Boolean = True
        Private lines As New List(Of LineBox)
        Private layoutWidth As Integer = -1
        Private totalHeight As Single
        Private ReadOnly scroll As New VScrollBar With {.Dock = DockStyle.Right, .SmallChange = 20}
        Private ReadOnly fonts As New Dictionary(Of String, Font)
        Private ReadOnly widths As New Dictionary(Of String, Single)
        Private ReadOnly images As New Dictionary(Of ImageData, Image)
        Private Shared ReadOnly Typo As StringFormat = MakeFormat()
        Private Const Pad As Single = 8
        Private Shared ReadOnly MeasureBitmap As New Bitmap(1, 1)   ' layout measures without a window handle

        Private Shared Function MakeFormat() As StringFormat
            Dim f As StringFormat = DirectCast(StringFormat.GenericTypographic.Clone(), StringFormat)
            f.FormatFlags = f.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap
            Return f
        End Function

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
            TabStop = True
            Controls.Add(scroll)
            AddHandler scroll.ValueChanged, Sub() Invalidate()
        End Sub

        Private Function FontOf(name As String, size As Single, st As FontStyle) As Font
            Dim key As String = name & "|" & size & "|" & CInt(st)
            Dim f As Font = Nothing
            If Not fonts.TryGetValue(key, f) Then
                Try
                    f = New Font(name, size, st, GraphicsUnit.Point)
                Catch
                    f = New Font(FontFamily.GenericSansSerif, size, st, GraphicsUnit.Point)
                End Try
                fonts(key) = f
            End If
            Return f
        End Function

        ' Character formatting as shown: document defaults, then the paragraph style chain, the character style,
        ' then the run's own formatting.
        Private Function Effective(f As CharFmt, paraStyle As String) As CharFmt
            Dim r As CharFmt = Doc.DefaultChar.Clone()
            Dim chain As New List(Of StyleDef)
            Dim s As StyleDef = Doc.StyleOf(paraStyle, "paragraph")
            While s IsNot Nothing AndAlso chain.Count < 10 AndAlso Not chain.Contains(s)
                chain.Insert(0, s)
                s = If(s.BasedOn Is Nothing, Nothing, Doc.StyleOf(s.BasedOn, Nothing))
            End While
            Dim cs As StyleDef = If(f.Style Is Nothing, Nothing, Doc.StyleOf(f.Style, Nothing))
            If cs IsNot Nothing Then chain.Add(cs)
            chain.Add(New StyleDef With {.C = f})
            For Each st In chain
                Dim c As CharFmt = st.C
                r.B = r.B Or c.B : r.I = r.I Or c.I : r.U = r.U Or c.U : r.S = r.S Or c.S
                If c.Font IsNot Nothing Then r.Font = c.Font
                If c.Size > 0 Then r.Size = c.Size
                If Not c.Fore.IsEmpty Then r.Fore = c.Fore
                If Not c.Back.IsEmpty Then r.Back = c.Back
            Next
            Return r
        End Function

        Private Function Measure(g As Graphics, text As String, font As Font) As Single
            Dim key As String = font.GetHashCode() & "|" & text
            Dim w As Single
            If Not widths.TryGetValue(key, w) Then
                w = If(text.Length = 0, 0, g.MeasureString(text, font, PointF.Empty, Typo).Width)
                If widths.Count > 20000 Then widths.Clear()
                widths(key) = w
            End If
            Return w
        End Function

        Private Function ImageOf(img As ImageData) As Image
            Dim r As Image = Nothing
            If Not images.TryGetValue(img, r) Then
                Try
                    r = Image.FromStream(New MemoryStream(img.Bytes))
                Catch
                    r = Nothing
                End Try
                images(img) = r
            End If
            Return r
        End Function

        Private Sub DoLayout(g As Graphics)
            Dim width As Single = Math.Max(100, ClientSize.Width - scroll.Width - 2 * Pad)
            lines = New List(Of LineBox)
            Dim y As Single = Pad
            Dim chars = Doc.Chars
            Dim ms = Doc.MarkList()
            Dim fmtCache As New Dictionary(Of Tuple(Of CharFmt, String), Tuple(Of Font, CharFmt))
            For pi As Integer = 0 To ms.Count - 1
                Dim mark As Ch = ms(pi)
                Dim s As Integer = Doc.ParaStart(pi), e As Integer = mark.Idx
                Dim indent As Single = If(mark.P.Cell IsNot Nothing, 24, 0) + Math.Min(200, Math.Max(0, If(mark.P.IndL, 0) / 15.0F))
                Dim line As New LineBox With {.Y = y, .FirstPos = s, .Bar = mark.P.Cell IsNot Nothing}
                Dim x As Single = indent
                Dim fontFor = Function(c As Ch) As Tuple(Of Font, CharFmt)
                                  Dim t As Tuple(Of Font, CharFmt) = Nothing
                                  If Not fmtCache.TryGetValue(Tuple.Create(c.F, mark.P.Style), t) Then
                                      Dim ef As CharFmt = Effective(c.F, mark.P.Style)
                                      Dim st As FontStyle = If(ef.B, FontStyle.Bold, 0) Or If(ef.I, FontStyle.Italic, 0) Or If(ef.U, FontStyle.Underline, 0) Or If(ef.S, FontStyle.Strikeout, 0)
                                      ' Font sizes are clamped to 7..24 points in this stub,
                                      ' unlike DevExpress's control, which draws each run at its
                                      ' own size.
                                      t = Tuple.Create(FontOf(If(ef.Font, "Arial"), Math.Max(7, Math.Min(24, If(ef.Size > 0, ef.Size, 11))), st), ef)
                                      fmtCache(Tuple.Create(c.F, mark.P.Style)) = t
                                  End If
                                  Return t
                              End Function
                Dim newLine = Sub(endPos As Integer)
                                  line.EndPos = endPos : line.EndX = x
                                  line.H = Math.Max(line.H, FontOf("Arial", 11, FontStyle.Regular).GetHeight(g))
                                  lines.Add(line)
                                  y += line.H
                                  line = New LineBox With {.Y = y, .FirstPos = endPos + 1, .Bar = mark.P.Cell IsNot Nothing}
                                  x = indent
                              End Sub
                Dim place = Sub(p As Piece, h As Single)
                                If x + p.W > width AndAlso x > indent Then newLine(PieceStart(p) - 1) : line.FirstPos = Math.Max(PieceStart(p), s)
                                p.X = x : x += p.W
                                line.Pieces.Add(p)
                                line.H = Math.Max(line.H, h)
                            End Sub
                Dim number As String = Doc.ListText(mark)
                If number <> "" Then
                    Dim tf = fontFor(mark)
                    Dim nt As String = number.Replace(vbTab, "  ")
                    place(New Piece With {.Text = nt, .Font = tf.Item1, .Fore = If(tf.Item2.Fore.IsEmpty, Color.Black, tf.Item2.Fore), .W = Measure(g, nt, tf.Item1)}, tf.Item1.GetHeight(g))
                End If
                Dim i As Integer = s
                While i < e
                    Dim c As Ch = chars(i)
                    If c.Img IsNot Nothing Then
                        Dim im As Image = ImageOf(c.Img)
                        Dim w As Single = Math.Max(8, c.Img.Cx / 9525.0F), h As Single = Math.Max(8, c.Img.Cy / 9525.0F)
                        If w > width - indent Then h = h * (width - indent) / w : w = width - indent
                        place(New Piece With {.Pos = i, .Text = " ", .Img = im, .W = w, .Fore = Color.Gray}, h)
                        i += 1
                        Continue While
                    End If
                    If c.C = ChrW(11) OrElse c.C = ChrW(12) Then newLine(i) : i += 1 : Continue While
                    Dim tf = fontFor(c)
                    ' a word (with its trailing spaces) in one formatting
                    Dim j As Integer = i
                    Dim sb As New StringBuilder
                    While j < e AndAlso chars(j).F Is c.F AndAlso chars(j).Img Is Nothing AndAlso chars(j).C <> ChrW(11) AndAlso chars(j).C <> ChrW(12)
                        Dim ch As Char = chars(j).C
                        If ch = ChrW(9) Then sb.Append("    ") Else sb.Append(ch)
                        j += 1
                        If (ch = " "c OrElse ch = ChrW(9)) AndAlso j < e AndAlso chars(j).C <> " "c Then Exit While
                    End While
                    Dim piece As New Piece With {.Pos = i, .Text = sb.ToString(), .Font = tf.Item1, .Fore = If(tf.Item2.Fore.IsEmpty, Color.Black, tf.Item2.Fore), .Back = tf.Item2.Back}
                    piece.W = Measure(g, piece.Text, piece.Font)
                    If j - i <> piece.Text.Length Then piece.Pos = -2 - i   ' tabs widened: positions by character count only
                    place(piece, tf.Item1.GetHeight(g))
                    i = j
                End While
                newLine(e)
                y += 2
            Next
            totalHeight = y + Pad
            layoutWidth = ClientSize.Width
            LayoutDirty = False
            scroll.Maximum = CInt(Math.Max(0, totalHeight))
            scroll.LargeChange = Math.Max(1, ClientSize.Height)
            scroll.Enabled = totalHeight > ClientSize.Height
        End Sub

        Private Sub EnsureLayout()
            If LayoutDirty OrElse layoutWidth <> ClientSize.Width Then
                Using g As Graphics = Graphics.FromImage(MeasureBitmap)
                    DoLayout(g)
                End Using
            End If
        End Sub

        Private Function PieceStart(p As Piece) As Integer
            Return If(p.Pos >= 0, p.Pos, -2 - p.Pos)
        End Function

        ' Where a model position is drawn: its line and x.
        Private Function Locate(g As Graphics, pos As Integer, ByRef x As Single) As LineBox
            For Each ln In lines
                If pos < ln.FirstPos OrElse pos > ln.EndPos Then Continue For
                For Each p In ln.Pieces
                    If p.Pos = -1 Then Continue For
                    Dim st As Integer = PieceStart(p)
                    Dim n As Integer = If(p.Img IsNot Nothing, 1, p.Text.Length)
                    If pos >= st AndAlso pos < st + n Then
                        x = p.X + If(p.Img IsNot Nothing OrElse p.Pos < -1, 0, Measure(g, p.Text.Substring(0, pos - st), p.Font)) + Pad
                        Return ln
                    End If
                Next
                x = ln.EndX + Pad
                Return ln
            Next
            x = Pad
            Return If(lines.Count > 0, lines(lines.Count - 1), Nothing)
        End Function

        Private Function HitTest(pt As Point) As Integer
            Dim y As Single = pt.Y + scroll.Value
            Dim ln As LineBox = lines.LastOrDefault(Function(l) l.Y <= y)
            If ln Is Nothing Then Return 0
            Using g As Graphics = Graphics.FromImage(MeasureBitmap)
                For Each p In ln.Pieces
                    If p.Pos = -1 Then Continue For
                    If pt.X - Pad < p.X + p.W Then
                        If p.Img IsNot Nothing OrElse p.Pos < -1 Then Return PieceStart(p)
                        For k As Integer = 1 To p.Text.Length
                            If p.X + Measure(g, p.Text.Substring(0, k), p.Font) - Measure(g, p.Text(k - 1).ToString(), p.Font) / 2 > pt.X - Pad Then Return p.Pos + k - 1
                        Next
                        Return p.Pos + p.Text.Length
                    End If
                Next
            End Using
            Return ln.EndPos
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            g.TranslateTransform(Pad, -scroll.Value)
            Dim top As Single = scroll.Value, bottom As Single = scroll.Value + ClientSize.Height
            For Each ln In lines
                If ln.Y + ln.H < top OrElse ln.Y > bottom Then Continue For
                If ln.Bar Then g.FillRectangle(Brushes.LightGray, 16, ln.Y, 3, ln.H)
                For Each p In ln.Pieces
                    If p.Img IsNot Nothing Then
                        g.DrawImage(p.Img, p.X, ln.Y, p.W, ln.H)
                        g.DrawRectangle(Pens.LightGray, p.X, ln.Y, p.W - 1, ln.H - 1)
                    ElseIf p.Img Is Nothing AndAlso p.Font Is Nothing Then
                        g.DrawRectangle(Pens.Gray, p.X, ln.Y, p.W - 1, ln.H - 1)
                    Else
                        If Not p.Back.IsEmpty Then
                            Using b As New SolidBrush(p.Back)
                                g.FillRectangle(b, p.X, ln.Y, p.W, ln.H)
                            End Using
                        End If
                        Using b As New SolidBrush(p.Fore)
                            g.DrawString(p.Text, p.Font, b, p.X, ln.Y + ln.H - p.Font.GetHeight(g), Typo)
                        End Using
                    End If
                Next
            Next
            g.ResetTransform()
            If Options.Bookmarks.Visibility = RichEditBookmarkVisibility.Visible Then
                Using pen As New Pen(Options.Bookmarks.Color, 2)
                    For Each b In Doc.Bookmarks
                        For Each side In {0, 1}
                            Dim x As Single
                            Dim ln As LineBox = Locate(g, If(side = 0, b.Range.Start.Pos, b.Range.End.Pos), x)
                            If ln Is Nothing Then Continue For
                            Dim y0 As Single = ln.Y - scroll.Value, d As Single = If(side = 0, 3, -3)
                            g.DrawLines(pen, {New PointF(x + d, y0), New PointF(x, y0), New PointF(x, y0 + ln.H), New PointF(x + d, y0 + ln.H)})
                        Next
                    Next
                End Using
            End If
            Dim cx As Single
            Dim cl As LineBox = Locate(g, Doc.CaretPosition.ToInt(), cx)
            ' Only the caret is painted in this stub; no selection highlight is drawn, unlike
            ' DevExpress's control.
            If cl IsNot Nothing Then g.DrawLine(If(Focused, Pens.Black, Pens.Gray), cx, cl.Y - scroll.Value, cx, cl.Y + cl.H - scroll.Value)
            MyBase.OnPaint(e)
        End Sub

        Public Sub ScrollToCaret()
            ScrollToCaret(-1)
        End Sub

        ' Brings the caret's line into view; with a ratio, puts it at that fraction of the view's height.
        Public Sub ScrollToCaret(verticalRatio As Single)
            EnsureLayout()
            Dim x As Single
            Dim ln As LineBox
            Using g As Graphics = Graphics.FromImage(MeasureBitmap)
                ln = Locate(g, Doc.CaretPosition.ToInt(), x)
            End Using
            If ln Is Nothing Then Return
            Dim v As Single = scroll.Value
            If verticalRatio >= 0 Then
                v = ln.Y - verticalRatio * ClientSize.Height
            ElseIf ln.Y < v OrElse ln.Y + ln.H > v + ClientSize.Height Then
                v = ln.Y - ClientSize.Height / 3.0F
            End If
            scroll.Value = CInt(Math.Max(0, Math.Min(v, Math.Max(0, scroll.Maximum - scroll.LargeChange + 1))))
            Invalidate()
        End Sub

        ' Scroll position of the view (pixels from the top), for tests and the tree's navigation.
        Friend ReadOnly Property ScrollOffset As Integer
            Get
                Return scroll.Value
            End Get
        End Property

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            EnsureLayout()
            scroll.Value = Math.Max(0, Math.Min(scroll.Value - e.Delta, Math.Max(0, scroll.Maximum - scroll.LargeChange + 1)))
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            EnsureLayout()
            If e.Button = MouseButtons.Left Then Doc.CaretPosition = Doc.CreatePosition(HitTest(e.Location))
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Right Then ShowPopup(e.Location)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Private Sub MoveCaret(p As Integer)
            Doc.CaretPosition = Doc.CreatePosition(Math.Max(0, Math.Min(p, Doc.Chars.Count - 1)))
            ScrollToCaret()
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim c As Integer = Doc.CaretPosition.ToInt()
            EnsureLayout()
            Select Case e.KeyCode
                ' Shift and Ctrl are ignored here: Left and Right always move the caret by one
                ' character and never extend a selection, unlike DevExpress's control, where Shift
                ' extends the selection and Ctrl moves by word.
                Case Keys.Left : MoveCaret(c - 1)
                Case Keys.Right : MoveCaret(c + 1)
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown
                    Dim x As Single
                    Dim ln As LineBox
                    Using g As Graphics = Graphics.FromImage(MeasureBitmap)
                        ln = Locate(g, c, x)
                    End Using
                    If ln Is Nothing Then Return
                    Dim dy As Single = If(e.KeyCode = Keys.Up, -ln.H / 2, If(e.KeyCode = Keys.Down, ln.H * 1.5F, If(e.KeyCode = Keys.PageUp, -ClientSize.Height, ClientSize.Height)))
                    MoveCaret(HitTest(New Point(CInt(x), CInt(ln.Y + dy - scroll.Value))))
                Case Keys.Home : MoveCaret(If(e.Control, 0, Doc.ParaStart(Doc.ParaIndexAt(c))))
                Case Keys.End : MoveCaret(If(e.Control, Doc.Chars.Count - 1, Doc.MarkAt(c).Idx))
                Case Keys.Delete
                    ' Delete always removes the one character after the caret here, even when
                    ' DevExpress's control would delete the current selection.
                    If Not [ReadOnly] AndAlso c < Doc.Chars.Count - 1 Then Doc.Delete(Doc.CreateRange(c, 1)) : RaiseAutoCorrect()
            End Select
        End Sub

        ' Typing while not ReadOnly: characters, Enter (a new paragraph) and Backspace change the model.
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse [ReadOnly] Then Return
            Dim c As Integer = Doc.CaretPosition.ToInt()
            If e.KeyChar = ChrW(8) Then
                ' Backspace removes only the one character before the caret here, with no
                ' selection taken into account, unlike DevExpress's control.
                If c > 0 Then Doc.Delete(Doc.CreateRange(c - 1, 1)) : MoveCaret(c - 1)
            ElseIf e.KeyChar = ChrW(13) OrElse AscW(e.KeyChar) >= 32 OrElse e.KeyChar = ChrW(9) Then
                Doc.InsertText(Doc.CreatePosition(c), e.KeyChar.ToString())
                MoveCaret(c + 1)
            Else
                Return
            End If
            e.Handled = True
            RaiseAutoCorrect()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each f In fonts.Values
                    f.Dispose()
                Next
                fonts.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
