' Small working replacement for the FlexCell grid control, written for HyperArp.
' Grid: the control itself - cell store, layout, painting, selection, mouse and keyboard.
Namespace FlexCell

    Public Class Grid
        Inherits UserControl

        Public Class LeaveCellEventArgs
            Inherits EventArgs
            Public Property Row As Integer
            Public Property Col As Integer
            Public Property NewRow As Integer
            Public Property NewCol As Integer
        End Class

        Public Shadows Event Load As EventHandler
        Public Shadows Event Scroll As EventHandler
        Public Event LeaveCell(sender As Object, e As LeaveCellEventArgs)

        Private _cells(-1, -1) As Cell
        Private ReadOnly _colList As New List(Of Column)
        Private ReadOnly _rowList As New List(Of Row)
        Private _rows, _cols As Integer
        Private _autoRedraw As Boolean = True
        Private _defaultRowHeight As Integer = 20
        Private _leftCol As Integer = 1
        Private _topRow As Integer = 1
        Private _scrollBars As ScrollBarsEnum = ScrollBarsEnum.None
        ' Selection: anchor (= active cell) and extent (the other corner of the block).
        Private _ar, _ac, _er, _ec As Integer
        Private _dragging As Boolean
        Private _dragWholeCols, _dragWholeRows As Boolean
        Private _loadRaised As Boolean
        Private ReadOnly _hs As New HScrollBar With {.Dock = DockStyle.Bottom, .Visible = False, .TabStop = False, .Minimum = 1}
        Private ReadOnly _vs As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False, .TabStop = False, .Minimum = 1}

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            MyBase.BackColor = SystemColors.AppWorkspace
            Controls.Add(_hs)
            Controls.Add(_vs)
            AddHandler _hs.ValueChanged, Sub() LeftCol = _hs.Value
            AddHandler _vs.ValueChanged, Sub() SetTopRow(_vs.Value)
            Reallocate(2, 2)
            _ar = 1 : _ac = 1 : _er = 1 : _ec = 1
        End Sub

#Region "Properties"
        Public Property Rows As Integer
            Get
                Return _rows
            End Get
            Set(value As Integer)
                Reallocate(value, _cols)
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return _cols
            End Get
            Set(value As Integer)
                Reallocate(_rows, value)
            End Set
        End Property

        ''' <summary>False suspends the automatic repaint after each change; True repaints.</summary>
        Public Property AutoRedraw As Boolean
            Get
                Return _autoRedraw
            End Get
            Set(value As Boolean)
                _autoRedraw = value
                If value Then Invalidate()
            End Set
        End Property

        Public Property BackColorSel As Color = Color.FromArgb(200, 220, 245)
        Public Property SelectionBorderColor As Color = Color.Black
        Public Property GridColor As Color = Color.FromArgb(192, 192, 192)
        Public Property CheckedImage As Image
        Public Property UncheckedImage As Image
        ''' <summary>
        ''' DefaultFont is stored but never read in this stub; cells without their own Font fall
        ''' back to the control's Font, while in FlexCell this property sets the font that cells are
        ''' drawn with.
        ''' </summary>
        Public Shadows Property DefaultFont As Font = New Font("Tahoma", 9.0!)
        Public Property ReadonlyFocusRect As FocusRectEnum = FocusRectEnum.Solid
        Public Property SelectionMode As SelectionModeEnum = SelectionModeEnum.Free
        ''' <summary>
        ''' AllowUserResizing is stored but ignored here: the stub has no mouse handling for
        ''' dragging column or row borders, unlike FlexCell, where this setting lets the user resize
        ''' them.
        ''' </summary>
        Public Property AllowUserResizing As ResizeEnum = ResizeEnum.None

        Public Property DefaultRowHeight As Integer
            Get
                Return _defaultRowHeight
            End Get
            Set(value As Integer)
                _defaultRowHeight = Math.Max(1, value)
                Redraw()
            End Set
        End Property

        ''' <summary>First scrollable column shown after the fixed column 0.</summary>
        Public Property LeftCol As Integer
            Get
                Return _leftCol
            End Get
            Set(value As Integer)
                value = Math.Max(1, Math.Min(value, _cols - 1))
                If value = _leftCol Then Return
                _leftCol = value
                If _hs.Value <> value AndAlso value <= _hs.Maximum Then _hs.Value = value
                Redraw()
                RaiseEvent Scroll(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ScrollBars As ScrollBarsEnum
            Get
                Return _scrollBars
            End Get
            Set(value As ScrollBarsEnum)
                _scrollBars = value
                _hs.Visible = value = ScrollBarsEnum.Horizontal OrElse value = ScrollBarsEnum.Both
                _vs.Visible = value = ScrollBarsEnum.Vertical OrElse value = ScrollBarsEnum.Both
                Redraw()
            End Set
        End Property

        Public ReadOnly Property MouseRow As Integer = -1
        Public ReadOnly Property MouseCol As Integer = -1

        Public ReadOnly Property Selection As Range
            Get
                Dim r1 = _ar, r2 = _er, c1 = _ac, c2 = _ec
                If SelectionMode = SelectionModeEnum.ByColumn Then r1 = FirstData(_rows) : r2 = _rows - 1
                If SelectionMode = SelectionModeEnum.ByRow Then c1 = FirstData(_cols) : c2 = _cols - 1
                Return New Range(Me, r1, c1, r2, c2)
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Cell
            Get
                Return Cell(_ar, _ac)
            End Get
        End Property
#End Region

#Region "Cell store"
        Public Function Cell(row As Integer, col As Integer) As Cell
            If row < 0 OrElse row >= _rows OrElse col < 0 OrElse col >= _cols Then
                Throw New ArgumentOutOfRangeException(NameOf(row), $"Cell({row}, {col}) is outside the {_rows}x{_cols} grid.")
            End If
            Return _cells(row, col)
        End Function

        Public Function Column(i As Integer) As Column
            Return _colList(i)
        End Function

        Public Function Row(i As Integer) As Row
            Return _rowList(i)
        End Function

        Public Function Range(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As Range
            Return New Range(Me, r1, c1, r2, c2)
        End Function

        ''' <summary>Reallocates the cell store, keeping every cell that still fits.</summary>
        Private Sub Reallocate(rows As Integer, cols As Integer)
            rows = Math.Max(0, rows) : cols = Math.Max(0, cols)
            Dim old = _cells
            ReDim _cells(rows - 1, cols - 1)
            For r = 0 To rows - 1
                For c = 0 To cols - 1
                    _cells(r, c) = If(r < _rows AndAlso c < _cols, old(r, c), New Cell(Me, r, c))
                    If r >= _rows AndAlso c < _colList.Count Then _cells(r, c).Locked = _colList(c).Locked
                Next
            Next
            While _colList.Count < cols : _colList.Add(New Column(Me, _colList.Count)) : End While
            If _colList.Count > cols Then _colList.RemoveRange(cols, _colList.Count - cols)
            While _rowList.Count < rows : _rowList.Add(New Row(Me)) : End While
            If _rowList.Count > rows Then _rowList.RemoveRange(rows, _rowList.Count - rows)
            _rows = rows : _cols = cols
            _hs.Maximum = Math.Max(1, cols - 1) : _vs.Maximum = Math.Max(1, rows - 1)
            _hs.LargeChange = 1 : _vs.LargeChange = 1
            If _leftCol > Math.Max(1, cols - 1) Then LeftCol = cols - 1
            If _topRow > Math.Max(1, rows - 1) Then SetTopRow(rows - 1)
            _ar = Clamp(_ar, rows) : _er = Clamp(_er, rows) : _ac = Clamp(_ac, cols) : _ec = Clamp(_ec, cols)
            Redraw()
        End Sub

        Private Shared Function FirstData(count As Integer) As Integer
            Return If(count > 1, 1, 0)
        End Function

        Private Shared Function Clamp(v As Integer, count As Integer) As Integer
            Return Math.Max(FirstData(count), Math.Min(v, count - 1))
        End Function

        Friend Sub Redraw()
            If _autoRedraw Then Invalidate()
        End Sub
#End Region

#Region "Selection and scrolling"
        ''' <summary>Sets the anchor (active cell) and the extent of the selection block.</summary>
        Friend Sub SelectBlock(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            If _rows = 0 OrElse _cols = 0 Then Return
            ' The extent stays out of the fixed row/column unless the anchor itself is there.
            r1 = Math.Max(0, Math.Min(r1, _rows - 1)) : r2 = Math.Max(Math.Min(r1, FirstData(_rows)), Math.Min(r2, _rows - 1))
            c1 = Math.Max(0, Math.Min(c1, _cols - 1)) : c2 = Math.Max(Math.Min(c1, FirstData(_cols)), Math.Min(c2, _cols - 1))
            If r1 <> _ar OrElse c1 <> _ac Then
                RaiseEvent LeaveCell(Me, New LeaveCellEventArgs With {.Row = _ar, .Col = _ac, .NewRow = r1, .NewCol = c1})
            End If
            _ar = r1 : _ac = c1 : _er = r2 : _ec = c2
            Redraw()
        End Sub

        Private Sub SetTopRow(value As Integer)
            value = Math.Max(1, Math.Min(value, _rows - 1))
            If value = _topRow Then Return
            _topRow = value
            If _vs.Value <> value AndAlso value <= _vs.Maximum Then _vs.Value = value
            Redraw()
        End Sub

        Private ReadOnly Property ViewWidth As Integer
            Get
                Return ClientSize.Width - If(_vs.Visible, _vs.Width, 0)
            End Get
        End Property

        Private ReadOnly Property ViewHeight As Integer
            Get
                Return ClientSize.Height - If(_hs.Visible, _hs.Height, 0)
            End Get
        End Property

        ''' <summary>Scrolls so that the given cell is inside the visible area.</summary>
        Friend Sub EnsureVisible(row As Integer, col As Integer)
            If col >= 1 AndAlso col < _cols Then LeftCol = FirstToShow(Function(i) _colList(i).Width, _leftCol, col, ViewWidth)
            If row >= 1 AndAlso row < _rows Then SetTopRow(FirstToShow(Function(i) _rowList(i).Height, _topRow, row, ViewHeight))
        End Sub

        ''' <summary>First scrolled index that shows 'target', moving as little as possible from 'first'.</summary>
        Private Shared Function FirstToShow(size As Func(Of Integer, Integer), first As Integer, target As Integer, limit As Integer) As Integer
            If target <= first Then Return target
            Dim extent = size(0)
            For i = first To target : extent += size(i) : Next
            While extent > limit AndAlso first < target
                extent -= size(first) : first += 1
            End While
            Return first
        End Function
#End Region

#Region "Layout and painting"
        ''' <summary>Visible columns (or rows): the fixed index 0, then the scrolled ones that fit.</summary>
        Private Function VisibleLines(horizontal As Boolean) As List(Of (Index As Integer, Pos As Integer, Size As Integer))
            Dim result As New List(Of (Index As Integer, Pos As Integer, Size As Integer))
            Dim count = If(horizontal, _cols, _rows)
            Dim limit = If(horizontal, ViewWidth, ViewHeight)
            Dim size As Func(Of Integer, Integer) = Function(k) If(horizontal, _colList(k).Width, _rowList(k).Height)
            If count = 0 Then Return result
            result.Add((0, 0, size(0)))
            Dim pos = size(0)
            Dim i = If(horizontal, _leftCol, _topRow)
            While i < count AndAlso pos < limit
                result.Add((i, pos, size(i)))
                pos += size(i) : i += 1
            End While
            Return result
        End Function

        Private Function HitTest(p As Point) As (Row As Integer, Col As Integer)
            Dim row = -1, col = -1
            For Each c In VisibleLines(True)
                If p.X >= c.Pos AndAlso p.X < c.Pos + c.Size Then col = c.Index
            Next
            For Each r In VisibleLines(False)
                If p.Y >= r.Pos AndAlso p.Y < r.Pos + r.Size Then row = r.Index
            Next
            If row < 0 OrElse col < 0 Then Return (-1, -1)
            Return (row, col)
        End Function

        Private Shared Function Blend(a As Color, b As Color) As Color
            Return Color.FromArgb((CInt(a.R) + b.R) \ 2, (CInt(a.G) + b.G) \ 2, (CInt(a.B) + b.B) \ 2)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(BackColor)
            Dim sel = Selection
            Dim colsL = VisibleLines(True), rowsL = VisibleLines(False)
            Dim selRect = Rectangle.Empty, activeRect = Rectangle.Empty
            Using gridPen As New Pen(GridColor)
                For Each r In rowsL
                    For Each c In colsL
                        Dim rect As New Rectangle(c.Pos, r.Pos, c.Size, r.Size)
                        If rect.Width <= 0 OrElse rect.Height <= 0 Then Continue For
                        Dim cell = _cells(r.Index, c.Index)
                        Dim inSel = Not cell.IsFixed AndAlso r.Index >= sel.FirstRow AndAlso r.Index <= sel.LastRow AndAlso
                                    c.Index >= sel.FirstCol AndAlso c.Index <= sel.LastCol
                        Dim back = cell.BackColor
                        If inSel Then back = Blend(back, BackColorSel) : selRect = If(selRect.IsEmpty, rect, Rectangle.Union(selRect, rect))
                        If r.Index = _ar AndAlso c.Index = _ac Then activeRect = rect
                        Using b As New SolidBrush(back)
                            g.FillRectangle(b, rect)
                        End Using
                        DrawText(g, cell, rect)
                        g.DrawRectangle(gridPen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                    Next
                Next
            End Using
            If Not selRect.IsEmpty AndAlso SelectionBorderColor.A > 0 Then
                Using p As New Pen(SelectionBorderColor, 2)
                    g.DrawRectangle(p, selRect.X + 1, selRect.Y + 1, selRect.Width - 2, selRect.Height - 2)
                End Using
            End If
            Dim noRect = (ReadonlyFocusRect = FocusRectEnum.None OrElse ReadonlyFocusRect = FocusRectEnum.Off) AndAlso
                         _rows > 0 AndAlso _cols > 0 AndAlso ActiveCell.Locked
            If Not activeRect.IsEmpty AndAlso Not noRect Then
                Using p As New Pen(Color.Black) With {.DashStyle = Drawing2D.DashStyle.Dot}
                    g.DrawRectangle(p, activeRect.X + 1, activeRect.Y + 1, activeRect.Width - 3, activeRect.Height - 3)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawText(g As Graphics, cell As Cell, rect As Rectangle)
            If cell.Text = "" Then Return
            Dim align = cell.Alignment
            If align = AlignmentEnum.GeneralGeneral Then align = _colList(cell.Col).Alignment
            If align = AlignmentEnum.GeneralGeneral AndAlso cell.Row = 0 Then align = AlignmentEnum.CenterCenter
            Using sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
                sf.Alignment = If(align = AlignmentEnum.CenterCenter, StringAlignment.Center,
                               If(align = AlignmentEnum.RightCenter, StringAlignment.Far, StringAlignment.Near))
                Using b As New SolidBrush(cell.ForeColor)
                    Dim t = RectangleF.FromLTRB(rect.Left + 2, rect.Top + 1, rect.Right - 2, rect.Bottom - 1)
                    If cell.Orientation = TextOrientationEnum.Vertical Then
                        ' Turn the text a quarter clockwise around the cell centre (reads top to bottom).
                        Dim state = g.Save()
                        g.TranslateTransform(t.X + t.Width / 2, t.Y + t.Height / 2)
                        g.RotateTransform(90)
                        g.DrawString(cell.Text, cell.Font, b, New RectangleF(-t.Height / 2, -t.Width / 2, t.Height, t.Width), sf)
                        g.Restore(state)
                    Else
                        g.DrawString(cell.Text, cell.Font, b, t, sf)
                    End If
                End Using
            End Using
        End Sub
#End Region

#Region "Events, mouse and keyboard"
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            RaiseLoadOnce()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            RaiseLoadOnce()
        End Sub

        Private Sub RaiseLoadOnce()
            If _loadRaised Then Return
            _loadRaised = True
            RaiseEvent Load(Me, EventArgs.Empty)
        End Sub

        Private Sub TrackMouse(p As Point)
            Dim hit = HitTest(p)
            _MouseRow = hit.Row : _MouseCol = hit.Col
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            TrackMouse(e.Location)
            Focus()
            If e.Button = MouseButtons.Left AndAlso _MouseRow >= 0 Then
                Dim r = _MouseRow, c = _MouseCol
                _dragWholeCols = r = 0 AndAlso c > 0
                _dragWholeRows = c = 0 AndAlso r > 0
                If r = 0 AndAlso c = 0 Then
                    SelectBlock(FirstData(_rows), FirstData(_cols), _rows - 1, _cols - 1)
                ElseIf _dragWholeCols Then
                    SelectBlock(FirstData(_rows), c, _rows - 1, c)
                ElseIf _dragWholeRows Then
                    SelectBlock(r, FirstData(_cols), r, _cols - 1)
                ElseIf (ModifierKeys And Keys.Shift) = Keys.Shift Then
                    SelectBlock(_ar, _ac, r, c)
                Else
                    SelectBlock(r, c, r, c)
                End If
                _dragging = True
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            TrackMouse(e.Location)
            If _dragging AndAlso e.Button = MouseButtons.Left AndAlso _MouseRow >= 0 Then
                If _dragWholeCols Then
                    SelectBlock(_ar, _ac, _rows - 1, _MouseCol)
                ElseIf _dragWholeRows Then
                    SelectBlock(_ar, _ac, _MouseRow, _cols - 1)
                Else
                    SelectBlock(_ar, _ac, _MouseRow, _MouseCol)
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If _hs.Visible AndAlso Not _vs.Visible Then LeftCol -= Math.Sign(e.Delta) Else SetTopRow(_topRow - Math.Sign(e.Delta))
            MyBase.OnMouseWheel(e)
        End Sub

        ' During drag and drop no MouseMove arrives, so MouseRow/MouseCol are tracked here.
        Protected Overrides Sub OnDragEnter(e As DragEventArgs)
            TrackMouse(PointToClient(New Point(e.X, e.Y)))
            MyBase.OnDragEnter(e)
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            TrackMouse(PointToClient(New Point(e.X, e.Y)))
            MyBase.OnDragOver(e)
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            TrackMouse(PointToClient(New Point(e.X, e.Y)))
            MyBase.OnDragDrop(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim dr = 0, dc = 0
            Select Case e.KeyCode
                Case Keys.Left : dc = -1
                Case Keys.Right : dc = 1
                Case Keys.Up : dr = -1
                Case Keys.Down : dr = 1
                Case Else : Return
            End Select
            If e.Shift Then
                SelectBlock(_ar, _ac, _er + dr, _ec + dc)
                EnsureVisible(_er, _ec)
            Else
                Dim r = Clamp(_ar + dr, _rows), c = Clamp(_ac + dc, _cols)
                SelectBlock(r, c, r, c)
                EnsureVisible(r, c)
            End If
            e.Handled = True
        End Sub
#End Region

    End Class

End Namespace
