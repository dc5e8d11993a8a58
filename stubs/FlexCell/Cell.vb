' Small working replacement for the FlexCell grid control, written for HyperArp.
' Cell, Column and Row: the objects handed out by Grid.Cell, Grid.Column and Grid.Row.
Namespace FlexCell

    ''' <summary>One cell of the grid. Unset colours/font fall back to the grid defaults.</summary>
    Public Class Cell
        Private ReadOnly _grid As Grid
        Private _text As String = ""
        Private _back As Color = Color.Empty
        Private _fore As Color = Color.Empty
        Private _font As Font
        Private _align As AlignmentEnum = AlignmentEnum.GeneralGeneral
        Private _orient As TextOrientationEnum = TextOrientationEnum.Horizontal

        Friend Sub New(grid As Grid, row As Integer, col As Integer)
            _grid = grid
            Me.Row = row
            Me.Col = col
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer

        Friend ReadOnly Property IsFixed As Boolean
            Get
                Return Row = 0 OrElse Col = 0
            End Get
        End Property

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                _grid.Redraw()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                If Not _back.IsEmpty Then Return _back
                Return If(IsFixed, SystemColors.Control, Color.White)
            End Get
            Set(value As Color)
                _back = value
                _grid.Redraw()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(_fore.IsEmpty, _grid.ForeColor, _fore)
            End Get
            Set(value As Color)
                _fore = value
                _grid.Redraw()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return If(_font, _grid.Font)
            End Get
            Set(value As Font)
                _font = value
                _grid.Redraw()
            End Set
        End Property

        ''' <summary>
        ''' Locked is only stored: this stub has no in-cell editor, so the flag affects nothing but
        ''' the focus-rectangle choice in Grid.OnPaint and which cells Range.CutData empties,
        ''' whereas in FlexCell a locked cell cannot be edited by the user.
        ''' </summary>
        Public Property Locked As Boolean

        Public Property Alignment As AlignmentEnum
            Get
                Return _align
            End Get
            Set(value As AlignmentEnum)
                _align = value
                _grid.Redraw()
            End Set
        End Property

        Public Property Orientation As TextOrientationEnum
            Get
                Return _orient
            End Get
            Set(value As TextOrientationEnum)
                _orient = value
                _grid.Redraw()
            End Set
        End Property

        ''' <summary>Scrolls the grid horizontally so that this cell's column is visible.</summary>
        Public Sub EnsureVisible()
            _grid.EnsureVisible(Row, Col)
        End Sub

        ''' <summary>Makes this the active cell and the whole selection, and focuses the grid.</summary>
        Public Sub SetFocus()
            _grid.SelectBlock(Row, Col, Row, Col)
            _grid.EnsureVisible(Row, Col)
            _grid.Focus()
        End Sub

        Friend Sub ClearFormat()
            _back = Color.Empty
            _fore = Color.Empty
            _font = Nothing
            _align = AlignmentEnum.GeneralGeneral
            _orient = TextOrientationEnum.Horizontal
        End Sub

        Friend Sub ClearText()
            _text = ""
        End Sub
    End Class

    ''' <summary>Column settings. Locked is copied onto every cell of the column.</summary>
    Public Class Column
        Private ReadOnly _grid As Grid
        Private ReadOnly _index As Integer
        Private _width As Integer = 60
        Private _locked As Boolean
        Private _align As AlignmentEnum = AlignmentEnum.GeneralGeneral

        Friend Sub New(grid As Grid, index As Integer)
            _grid = grid
            _index = index
        End Sub

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = Math.Max(0, value)
                _grid.Redraw()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return _locked
            End Get
            Set(value As Boolean)
                _locked = value
                For r = 0 To _grid.Rows - 1
                    _grid.Cell(r, _index).Locked = value
                Next
            End Set
        End Property

        ''' <summary>Used for the column's cells whose own Alignment is GeneralGeneral.</summary>
        Public Property Alignment As AlignmentEnum
            Get
                Return _align
            End Get
            Set(value As AlignmentEnum)
                _align = value
                _grid.Redraw()
            End Set
        End Property
    End Class

    ''' <summary>Row settings. A row whose Height was never set follows Grid.DefaultRowHeight.</summary>
    Public Class Row
        Private ReadOnly _grid As Grid
        Private _height As Integer = -1

        Friend Sub New(grid As Grid)
            _grid = grid
        End Sub

        Public Property Height As Integer
            Get
                Return If(_height < 0, _grid.DefaultRowHeight, _height)
            End Get
            Set(value As Integer)
                _height = Math.Max(0, value)
                _grid.Redraw()
            End Set
        End Property
    End Class

End Namespace
