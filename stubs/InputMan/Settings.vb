' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' Small setting objects that the editors expose as properties (DropDown, Spin, ListHeaderPane, ...).


Namespace GrapeCity.Win.Editors

    ''' <summary>Settings of the drop-down part of an editor.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class DropDownSettings
        ''' <summary>False keeps the drop-down part closed (the opening event is still raised).</summary>
        Public Property AllowDrop As Boolean = True
        Public Property AllowResize As Boolean = True
    End Class

    ''' <summary>Settings of spinning (Up/Down keys, mouse wheel, spin buttons).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class SpinSettings
        Public Property AllowSpin As Boolean = True
        Public Property SpinOnKeys As Boolean = True
        Public Property SpinOnWheel As Boolean = True
        ''' <summary>Past one end of the range the value goes on at the other end.</summary>
        Public Property Wrap As Boolean = True
    End Class

    ''' <summary>The header row above the columns of a combo box list.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListHeaderPane
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>Colours of a kind of item in a combo box list.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListItemStyle
        Public Property ForeColor As Color = SystemColors.GrayText
        Public Property BackColor As Color = SystemColors.Window
    End Class

    ''' <summary>A line of text shown under a combo box list.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class StatusBar
        Public Property Text As String = ""
    End Class

End Namespace
