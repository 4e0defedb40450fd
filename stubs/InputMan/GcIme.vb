' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The IME component. The screens only place it on the form; the editors' ImeMode does the work.


Namespace GrapeCity.Win.Editors

    Public Class GcIme
        Inherits Component

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace
