''' <summary>
''' Answers the message boxes that a screen shows while a test drives it on this thread: a timer ticks
''' inside the box's modal loop, keeps the box's text in Texts and closes it with Yes (an OK-only box
''' ignores the answer). Dispose stops it.
''' </summary>
Public Class MsgBoxCloser
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents m_Timer As New System.Windows.Forms.Timer With {.Interval = 150}

    Public Sub New()
        m_Timer.Start()
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList
            If frm.GetType.Name = "MessageBoxForm" AndAlso frm.Visible Then
                Dim strText As String = ""
                For Each fld As Reflection.FieldInfo In frm.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If fld.FieldType Is GetType(String) Then strText &= CStr(fld.GetValue(frm)) & vbLf
                Next
                Texts.Add(strText)
                frm.DialogResult = System.Windows.Forms.DialogResult.Yes
            End If
        Next
    End Sub

    ''' <summary>A private or protected method of a screen, called as its own event code calls it.</summary>
    Public Shared Function CallPrivate(ByVal PI_Obj As Object, ByVal PI_Name As String, ByVal ParamArray PI_Args() As Object) As Object
        Return PI_Obj.GetType.GetMethod(PI_Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(PI_Obj, PI_Args)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Stop()
        m_Timer.Dispose()
    End Sub

End Class
