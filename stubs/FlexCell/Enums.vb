' Small working replacement for the FlexCell grid control, written for HyperArp.
' Enumerations used by the grid's properties.
Namespace FlexCell

    Public Enum ScrollBarsEnum
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum SelectionModeEnum
        Free
        Block
        ByRow
        ByColumn
    End Enum

    Public Enum ResizeEnum
        None
        Columns
        Rows
        Both
    End Enum

    Public Enum FocusRectEnum
        None
        Off
        Solid
        Light
    End Enum

    ' Values other than these (HyperArp assigns raw numbers such as 6 and 10) are drawn
    ' left-aligned and vertically centred.
    Public Enum AlignmentEnum
        GeneralGeneral
        LeftCenter
        CenterCenter
        RightCenter
    End Enum

    Public Enum TextOrientationEnum
        Horizontal
        Vertical
    End Enum

End Namespace
