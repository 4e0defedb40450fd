''' <summary>
''' 文字入力コントロール（GcTextBox）。
''' フォーカス時・フォーカスロスト時・ロック時の色をCtlDefの色に切り替える。
''' </summary>
Public Class Ctl_GcColorText
    Inherits GcTextBox

#Region " GUI変更用 "

    ''' <summary>
    ''' These are per-instance color copies loaded once by initializeCollections; each handler below
    ''' picks one pair of them.
    ''' </summary>
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

#End Region

#Region " 初期表示 "

    Public Sub New()
        MyBase.New()
        ' Both constructors must call initializeCollections, or the fields stay at Color.Empty.
        Call initializeCollections()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
        Call initializeCollections()
    End Sub

    ''' <summary>
    ''' 色をCtlDefから取得する。
    ''' </summary>
    Private Sub initializeCollections()

        m_fucusForeColor = CtlDef.fucusForeColor
        m_fucusBackColor = CtlDef.fucusBackColor
        m_unfucusForeColor = CtlDef.unfucusForeColor
        m_unfucusBackColor = CtlDef.unfucusBackColor
        m_lockedForeColor = CtlDef.lockedForeColor
        m_lockedBackColor = CtlDef.lockedBackColor

    End Sub

#End Region

#Region " 表示イベント "

    Private Sub Ctl_GcColorText_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Nothing is recolored while ReadOnly, so focus moving through a locked box keeps the
        ' locked colors.
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        End If
    End Sub

    Private Sub Ctl_GcColorText_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

    ''' <summary>
    ''' ロック時はサイドボタンを使用不可にし、ロック色にする。解除時はフォーカスの有無で色を戻す。
    ''' </summary>
    Private Sub Ctl_GcColorText_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReadOnlyChanged
        ' Each side button is enabled exactly when the box is not read-only; the loop does nothing
        ' when there are no side buttons.
        For w_cnt As Integer = 0 To Me.SideButtons.Count - 1
            Me.SideButtons(w_cnt).Enabled = Not Me.ReadOnly
        Next
        ' Focused decides which unlocked pair to restore, because Enter and Leave were skipped
        ' while the box was read-only.
        If Me.ReadOnly Then
            Me.ForeColor = m_lockedForeColor
            Me.BackColor = m_lockedBackColor
        ElseIf Me.Focused Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        Else
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

#End Region

End Class
