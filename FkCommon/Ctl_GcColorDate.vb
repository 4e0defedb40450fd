''' <summary>
''' 日付入力コントロール（GcDateTime）。
''' フォーカス時・フォーカスロスト時・ロック時の色をCtlDefの色に切り替える。
''' 入力範囲はorgMinValue～orgMaxValue（"yyyy/MM/dd"）、範囲外はorgInvalidValueActionに従う。
''' </summary>
Public Class Ctl_GcColorDate
    Inherits GcDateTime

#Region " GUI変更用 "

    ''' <summary>
    ''' These are per-instance copies of the CtlDef colors, loaded by initializeCollections and
    ''' switched by the Enter, Leave and ReadOnlyChanged handlers.
    ''' </summary>
    Protected m_fucusForeColor As Color
    Protected m_fucusBackColor As Color
    Protected m_unfucusForeColor As Color
    Protected m_unfucusBackColor As Color
    Protected m_lockedForeColor As Color
    Protected m_lockedBackColor As Color

#End Region

#Region " 入力範囲 "

    ''' <summary>
    ''' The default Clip leaves out-of-range handling to the base CheckEnteredValue.
    ''' </summary>
    Protected m_orgInvalidValueAction As ValueProcessOption = ValueProcessOption.Clip

    ''' <summary>
    ''' 入力可能な最小日付（"yyyy/MM/dd"）
    ''' </summary>
    Public Property orgMinValue() As String
        Get
            ' Only the date part is returned, so the time of day stored in MinValue or MaxValue is
            ' hidden.
            Return Me.MinValue.ToString("yyyy/MM/dd")
        End Get
        Set(ByVal Value As String)
            ' CDate parses with the current culture and throws InvalidCastException for text it
            ' cannot read as a date.
            Me.MinValue = CDate(Value)
        End Set
    End Property

    ''' <summary>
    ''' 入力可能な最大日付（"yyyy/MM/dd"）。その日の終わりまでを含む
    ''' </summary>
    Public Property orgMaxValue() As String
        Get
            Return Me.MaxValue.ToString("yyyy/MM/dd")
        End Get
        Set(ByVal Value As String)
            ' Any time in the value is dropped and one day minus one tick is added, so MaxValue
            ' becomes the last tick of that day. An entry at any time on the maximum day then
            ' passes the > MaxValue test in CheckEnteredValue, and the getter still returns the
            ' same yyyy/MM/dd text.
            Me.MaxValue = CDate(Value).Date.AddTicks(TimeSpan.TicksPerDay - 1)
        End Set
    End Property

    ''' <summary>
    ''' 範囲外の日付が入力された時の処理（丸める・元に戻す・クリア・そのまま）
    ''' </summary>
    Public Property orgInvalidValueAction() As ValueProcessOption
        Get
            Return m_orgInvalidValueAction
        End Get
        Set(ByVal Value As ValueProcessOption)
            m_orgInvalidValueAction = Value
        End Set
    End Property

#End Region

#Region " 値 "

    ''' <summary>
    ''' 日付の数字だけの文字列（yyyyMMdd、年月の書式なら yyyyMM）。値が無ければ ""。
    ''' 呼出し元はこの形のまま SQL の日付列（yyyyMMdd）と比べる。設定は区切りの有無を問わない
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            ' Only digit characters are kept, so separators and literal text vanish. A yyyy/MM/dd
            ' display gives 8 digits, the yyyy/MM format from orgSetYmFormat gives 6, and text
            ' with no digits gives an empty string.
            Return New String(MyBase.Text.Where(AddressOf Char.IsDigit).ToArray)
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

#End Region

#Region " 初期表示 "

    Public Sub New()
        MyBase.New()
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

    ''' <summary>
    ''' Enter and Leave are both skipped while ReadOnly, so focus moving through a locked date keeps
    ''' the locked pair.
    ''' </summary>
    Private Sub Ctl_GcColorDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_fucusForeColor
            Me.BackColor = m_fucusBackColor
        End If
    End Sub

    Private Sub Ctl_GcColorDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If Not (Me.ReadOnly) Then
            Me.ForeColor = m_unfucusForeColor
            Me.BackColor = m_unfucusBackColor
        End If
    End Sub

    ''' <summary>
    ''' ロック時はサイドボタンを使用不可にし、ロック色にする。解除時はフォーカスの有無で色を戻す。
    ''' </summary>
    Private Sub Ctl_GcColorDate_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReadOnlyChanged
        For w_cnt As Integer = 0 To Me.SideButtons.Count - 1
            Me.SideButtons(w_cnt).Enabled = Not Me.ReadOnly
        Next
        ' When the lock is cleared, Focused chooses between the focus pair and the unfocus pair,
        ' because Enter and Leave changed nothing while the control was locked.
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

#Region " 書式 "

    ''' <summary>
    ''' 年月（yyyy/MM）の入力・表示にする。
    ''' </summary>
    Public Sub orgSetYmFormat()

        ' Fields drives input and DisplayFields drives display. Both are cleared and rebuilt with
        ' the same pattern, or editing and display would use different formats.
        Me.Fields.Clear()
        Me.Fields.AddRange("yyyy/MM")
        Me.DisplayFields.Clear()
        Me.DisplayFields.AddRange("yyyy/MM")

    End Sub

#End Region

#Region " 入力 "

    ''' <summary>
    ''' 入力日付がorgMinValue～orgMaxValueの外ならorgInvalidValueActionに従う。
    ''' </summary>
    Protected Overrides Function CheckEnteredValue(ByVal entered As Date?, ByVal previous As Date?) As Date?
        ' The range is the base MinValue and MaxValue, which orgMinValue and orgMaxValue set. An
        ' entry with no value skips the test.
        If entered.HasValue AndAlso (entered.Value < Me.MinValue OrElse entered.Value > Me.MaxValue) Then
            Select Case m_orgInvalidValueAction
                Case ValueProcessOption.Clip
                    ' Clip does no clamping of its own and defers to the base implementation.
                    Return MyBase.CheckEnteredValue(entered, previous)
                Case ValueProcessOption.Restore
                    ' Restore hands back the value from before the entry, which may itself be
                    ' empty.
                    Return previous
                Case ValueProcessOption.Clear
                    Return Nothing
                Case Else
                    ' Any other action returns the out-of-range date as entered, without running
                    ' the base check.
                    Return entered
            End Select
        End If
        ' In-range and empty entries still go through the base validation.
        Return MyBase.CheckEnteredValue(entered, previous)
    End Function

#End Region

End Class
