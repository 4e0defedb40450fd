' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The enumerations the screens and their designers set. Some designers spell the same member in
' another way; every spelling that occurs is defined, as an alias of the same value.

Namespace GrapeCity.Win.Editors

    ''' <summary>What happens to CR/LF in text that is pasted or set from the keyboard.</summary>
    Public Enum CrLfMode
        ''' <summary>CR/LF is kept.</summary>
        NoControl = 0
        [Default] = 0
        Enable = 0
        Auto = 0
        ''' <summary>CR/LF is removed.</summary>
        Delete = 1
        Disable = 1
        Disabled = 1
        ''' <summary>The text is cut at the first CR/LF.</summary>
        Cut = 2
        ''' <summary>Each CR/LF is replaced by a space.</summary>
        Replace = 3
    End Enum

    ''' <summary>What happens to a tab character in text that is pasted or typed.</summary>
    Public Enum TabCharMode
        ''' <summary>The tab is kept.</summary>
        Add = 0
        ''' <summary>The tab is removed.</summary>
        Disable = 1
        ''' <summary>The text is cut at the first tab.</summary>
        Cut = 2
        ''' <summary>The tab is replaced by a space.</summary>
        Replace = 3
    End Enum

    ''' <summary>Whether MaxLength counts characters or Shift-JIS bytes.</summary>
    Public Enum LengthUnit
        [Char] = 0
        Character = 0
        [Byte] = 1
    End Enum

    ''' <summary>Which spaces may be typed.</summary>
    Public Enum AllowSpace
        None = 0
        No = 0
        Disable = 0
        Disabled = 0
        ''' <summary>Half-width spaces only.</summary>
        Narrow = 1
        ''' <summary>Half- and full-width spaces.</summary>
        Both = 2
    End Enum

    Public Enum FlatStyleEx
        Standard = 0
        Flat = 1
        Flat02 = 1
        [Single] = 1
        Popup = 2
    End Enum

    ''' <summary>How text that does not fit is shown while the editor has no focus.</summary>
    Public Enum EllipsisMode
        None = 0
        Normal = 0
        Hide = 0
        EllipsisEnd = 1
        EndEllipsis = 1
        Character = 1
        Click = 1
        Aqua = 1
    End Enum

    ''' <summary>What is selected when a date editor receives the focus.</summary>
    Public Enum HighlightText
        None = 0
        Field = 1
        All = 2
        Always = 2
    End Enum

    ''' <summary>What is done with a value outside the allowed range.</summary>
    Public Enum ValueProcessOption
        ''' <summary>The value is moved to the nearest end of the range.</summary>
        Clip = 0
        Adjust = 0
        ValueControlled = 0
        ''' <summary>The value before the edit is put back.</summary>
        Restore = 1
        RestoreOldValue = 1
        RestoreValueWhenInvalid = 1
        Revert = 1
        ResetValue = 1
        ''' <summary>The value is cleared (Nothing).</summary>
        Clear = 2
        ClearValue = 2
        ClearError = 2
        ReturnNull = 2
        DefaultValue = 2
        ''' <summary>The value is kept as entered.</summary>
        [Set] = 3
        Setting = 3
        Raise = 3
        [Throw] = 3
    End Enum

    ''' <summary>Which signs a number editor accepts.</summary>
    Public Enum ValueSignControl
        Both = 0
        Positive = 1
        Minus = 2
    End Enum

    ''' <summary>Whether a side button is shown.</summary>
    Public Enum ButtonVisibility
        NotShown = 0
        ShowAlways = 1
    End Enum

    Public Enum LineStyle
        None = 0
        [Single] = 1
    End Enum

End Namespace
