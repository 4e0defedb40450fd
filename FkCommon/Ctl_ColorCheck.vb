Option Strict On

''' <summary>
''' チェックボックス。フォーカス時の色をCtlDefの色に切り替える。
''' </summary>
Public Class Ctl_ColorCheck
    Inherits System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Each instance copies these defaults from CtlDef when it is created.
    ''' </summary>
    Protected m_fucusForeColor As System.Drawing.Color = CtlDef.fucusForeColor
    ''' <summary>
    ''' Color is a structure, so each check box keeps its own copy taken at construction, and a
    ''' later change to CtlDef does not recolor existing instances.
    ''' </summary>
    Protected m_fucusBackColor As System.Drawing.Color = CtlDef.fucusBackColor
    Protected m_unfucusForeColor As System.Drawing.Color = CtlDef.unfucusForeColor

    Sub New()
        MyBase.New()

        ' The height is fixed at 19 at construction; any size set on the instance afterwards
        ' replaces it.
        Me.Height = 19

    End Sub

    Private Sub Ctl_ColorCheck_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        Me.ForeColor = m_fucusForeColor
        Me.BackColor = m_fucusBackColor

    End Sub

    ''' <summary>
    ''' There is no read-only test here, unlike the Gc controls, so these colors are applied on
    ''' every focus change.
    ''' </summary>
    Private Sub Ctl_ColorCheck_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Me.ForeColor = m_unfucusForeColor
        ' 背景は透明に戻し、親の背景色を見せる
        Me.BackColor = Color.Transparent
    End Sub

End Class
