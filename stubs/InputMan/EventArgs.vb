' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' Event data of the editors.

Namespace GrapeCity.Win.Editors

    ''' <summary>Raised before the text of an editor changes; Result is the text as it would be.</summary>
    Public Class TextChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private ReadOnly m_Result As String

        Public Sub New(ByVal result As String)
            m_Result = result
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Return m_Result
            End Get
        End Property
    End Class

    ''' <summary>Raised before the drop-down part of an editor opens; Cancel keeps it closed.</summary>
    Public Class DropDownOpeningEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class

End Namespace
