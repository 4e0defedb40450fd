' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' A line style and colour (the grid line of a multi-line text box).


Namespace GrapeCity.Win.Editors

    Public Class Line
        Private ReadOnly m_Style As LineStyle
        Private ReadOnly m_Color As Color

        Public Sub New(ByVal style As LineStyle, ByVal color As Color)
            m_Style = style
            m_Color = color
        End Sub

        Public ReadOnly Property Style() As LineStyle
            Get
                Return m_Style
            End Get
        End Property

        Public ReadOnly Property Color() As Color
            Get
                Return m_Color
            End Get
        End Property
    End Class

End Namespace
