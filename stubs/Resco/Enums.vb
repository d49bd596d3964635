' Stand-in for the Resco.Controls library (working Windows Forms controls): the enumerations.
Namespace Resco.Controls

    Public Enum ViewStyle
        Large
        Small
    End Enum

    ' The value's remainder by 3 is the horizontal and its quotient the vertical alignment.
    Public Enum Alignment
        TopLeft = 0
        MiddleLeft = 3
        MiddleCenter = 4
        MiddleRight = 5
    End Enum

    Public Enum BorderType
        None
        Box
        Bottom
        Raised
        Raised3D
        Sunken
    End Enum

    Public Enum SelectionMode
        CellSelect
        ClickTwice
        FullRow
        FullRowSelect
        MultiExtended
        MultipleScatter
    End Enum

    Public Enum SeparatorType
        Vertical
        Horizontal
    End Enum

    Public Enum RescoComboBoxStyle
        DropDown
        DropDownList
    End Enum

    Public Enum RescoItemStyle
        LabelFront
        LabelFrontStretchEdit
    End Enum

    Public Enum ItemBorder
        Flat
        None
        Top
    End Enum

End Namespace
