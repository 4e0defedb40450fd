' =====================================================================================================
'   Stand-in for the VBReport 7 report engine (AdvanceSoftware.VBReport7), written for this project from
'   the way its callers use it: XlsxReport is the same renderer as AdvanceSoftware.VBReport.CellReport
'   (see there), raising its Error event with the VBReport7 event arguments.
' =====================================================================================================

Namespace AdvanceSoftware.VBReport7

    Public Class ReportErrorEventArgs
        Inherits AdvanceSoftware.VBReport.ReportErrorEventArgs
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace

Namespace AdvanceSoftware.VBReport7.Xlsx

    Public Class XlsxReport
        Inherits AdvanceSoftware.VBReport.CellReport

        Public Shadows Event [Error](sender As Object, e As AdvanceSoftware.VBReport7.ReportErrorEventArgs)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub OnError(message As String)
            RaiseEvent [Error](Me, New AdvanceSoftware.VBReport7.ReportErrorEventArgs(message))
        End Sub
    End Class

End Namespace
