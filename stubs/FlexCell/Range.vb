' Small working replacement for the FlexCell grid control, written for HyperArp.
' Range: a rectangular block of cells, always normalised so that First <= Last.
Namespace FlexCell

    Public Class Range
        Private ReadOnly _grid As Grid

        Friend Sub New(grid As Grid, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            _grid = grid
            FirstRow = Math.Min(r1, r2) : LastRow = Math.Max(r1, r2)
            FirstCol = Math.Min(c1, c2) : LastCol = Math.Max(c1, c2)
        End Sub

        Public ReadOnly Property FirstRow As Integer
        Public ReadOnly Property FirstCol As Integer
        Public ReadOnly Property LastRow As Integer
        Public ReadOnly Property LastCol As Integer

        ''' <summary>The cells of the range that exist in the grid, row by row.</summary>
        Private Iterator Function Cells() As IEnumerable(Of Cell)
            For r = Math.Max(0, FirstRow) To Math.Min(LastRow, _grid.Rows - 1)
                For c = Math.Max(0, FirstCol) To Math.Min(LastCol, _grid.Cols - 1)
                    Yield _grid.Cell(r, c)
                Next
            Next
        End Function

        Private Function FirstCell() As Cell
            For Each c In Cells()
                Return c
            Next
            Return Nothing
        End Function

        Public Property BackColor As Color
            Get
                Dim c = FirstCell()
                Return If(c Is Nothing, Color.Empty, c.BackColor)
            End Get
            Set(value As Color)
                For Each c In Cells() : c.BackColor = value : Next
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Dim c = FirstCell()
                Return If(c Is Nothing, Color.Empty, c.ForeColor)
            End Get
            Set(value As Color)
                For Each c In Cells() : c.ForeColor = value : Next
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Dim c = FirstCell()
                Return c IsNot Nothing AndAlso c.Locked
            End Get
            Set(value As Boolean)
                For Each c In Cells() : c.Locked = value : Next
            End Set
        End Property

        ''' <summary>Texts to "" and formats back to the defaults.</summary>
        Public Sub ClearAll()
            For Each c In Cells() : c.ClearText() : c.ClearFormat() : Next
            _grid.Redraw()
        End Sub

        ''' <summary>Colours, font, alignment and orientation back to the defaults.</summary>
        Public Sub ClearFormat()
            For Each c In Cells() : c.ClearFormat() : Next
            _grid.Redraw()
        End Sub

        Public Sub ClearText()
            For Each c In Cells() : c.ClearText() : Next
            _grid.Redraw()
        End Sub

        ''' <summary>Copies the texts (tab between columns, CRLF between rows) to the clipboard,
        ''' then empties the cells that are not Locked.</summary>
        Public Sub CutData()
            Dim sb As New System.Text.StringBuilder()
            For r = Math.Max(0, FirstRow) To Math.Min(LastRow, _grid.Rows - 1)
                If r > FirstRow Then sb.Append(vbCrLf)
                For c = Math.Max(0, FirstCol) To Math.Min(LastCol, _grid.Cols - 1)
                    If c > FirstCol Then sb.Append(vbTab)
                    sb.Append(_grid.Cell(r, c).Text)
                Next
            Next
            Try
                If sb.Length > 0 Then Clipboard.SetText(sb.ToString()) Else Clipboard.Clear()
            Catch
                ' No usable clipboard (e.g. Mono without X selection support): just cut.
            End Try
            For Each c In Cells()
                If Not c.Locked Then c.ClearText()
            Next
            _grid.Redraw()
        End Sub
    End Class

End Namespace
