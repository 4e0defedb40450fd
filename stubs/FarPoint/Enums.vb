' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread: the enumerations the callers and their designers set.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    ''' <summary>Which grid lines a skin draws.</summary>
    Public Enum GridLines
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum GridLineType
        None
        Flat
        Lowered
        Raised
        Dashed
        Dotted
        [Single]
    End Enum

    ''' <summary>How the user works with the sheet.</summary>
    Public Enum OperationMode
        ''' <summary>Cells are selected and edited.</summary>
        Normal
        ''' <summary>Cells can be neither selected nor edited.</summary>
        [ReadOnly]
        ''' <summary>One whole row is selected; the active cell can be edited.</summary>
        RowMode
        ''' <summary>One whole row is selected; no editing.</summary>
        SingleSelect
        ''' <summary>Several rows are selected by clicking; no editing.</summary>
        MultiSelect
        ''' <summary>Several rows are selected with Shift/Ctrl; no editing.</summary>
        ExtendedSelect
    End Enum

    ''' <summary>What the user may select by dragging (kept; selection follows OperationMode).</summary>
    <Flags>
    Public Enum SelectionBlockOptions
        None = 0
        Cells = 1
        Rows = 2
        Columns = 4
        Sheet = 8
    End Enum

    Public Enum ScrollBarPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum TabStripPolicy
        AsNeeded
        Always
        Never
    End Enum

    Public Enum TabStripPlacement
        Bottom
        Top
    End Enum

    Public Enum TabStripButtonPolicy
        AsNeeded
        Always
        Hidden
    End Enum

    Public Enum TextTipPolicy
        Off
        Fixed
        Floating
        FixedFocus
        FloatingFocus
    End Enum

    ''' <summary>Where ShowActiveCell puts the cell vertically.</summary>
    Public Enum VerticalPosition
        Top
        Center
        Bottom
        Nearest
    End Enum

    ''' <summary>Where ShowActiveCell puts the cell horizontally.</summary>
    Public Enum HorizontalPosition
        Left
        Center
        Right
        Nearest
    End Enum

    Public Enum NoteIndicatorPosition
        TopRight
        TopLeft
        BottomRight
        BottomLeft
    End Enum

    Public Enum InputMapMode
        WhenFocused
        WhenAncestorOfFocused
    End Enum

End Namespace
