' A radio button that recolors itself while it has focus: entering applies the focus text and
' background colors, and leaving restores the unfocused text color with a transparent background.
Option Strict On

Imports GrapeCity.Win.Editors

Public Class Ctl_ColorRadio
    Inherits System.Windows.Forms.RadioButton

    Protected m_fucusForeColor As System.Drawing.Color = CtlDef.fucusForeColor
    Protected m_fucusBackColor As System.Drawing.Color = CtlDef.fucusBackColor
    Protected m_unfucusForeColor As System.Drawing.Color = CtlDef.unfucusForeColor
    Protected m_lockedForeColor As System.Drawing.Color
    Protected m_lockedBackColor As System.Drawing.Color

    Sub New()
        MyBase.New()

        Me.Height = 19

    End Sub

    Private Sub Ctl_ColorText_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        Me.ForeColor = m_fucusForeColor
        Me.BackColor = m_fucusBackColor

    End Sub

    Private Sub Ctl_ColorText_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Me.ForeColor = m_unfucusForeColor
        ' Leave resets to Transparent instead of a saved value, so any BackColor set before focus
        ' is lost.
        Me.BackColor = Color.Transparent
    End Sub


End Class
