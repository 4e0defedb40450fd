Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_COM09_001
'*  処理     : 処理中表示（工程一覧・進捗バー・キャンセル）
'*             生成すると呼出し元画面の上に表示される。キャンセルボタンで CancelClicked が True になる
'********************************************************************************
Public Class FRM_COM09_001
    Inherits Form

    ''' <summary>キャンセルボタンが押されたら True</summary>
    Public CancelClicked As Boolean = False

    ''' <summary>
    ''' One label per step name, in the order given, so the step index passed to SetCurrentStep
    ''' selects the label at that position.
    ''' </summary>
    Private ReadOnly m_lblSteps As New List(Of Label)
    Private ReadOnly m_pbr As New ProgressBar
    Private WithEvents m_btnCancel As New Button

    '********************************************************************************
    '*  ref    : PI_Owner...呼出し元画面 , PI_CanCancel...キャンセルボタンを出すか , PI_Steps...工程名
    '********************************************************************************
    Public Sub New(ByVal PI_Owner As Form, ByVal PI_CanCancel As Boolean, ByVal ParamArray PI_Steps() As String)
        ' Builds the layout and shows the form at once, modeless, so the caller keeps running its
        ' work and drives progress through CountUp, ShowProgress or SetBarValue. Rows stack 22
        ' pixels apart. With three steps the labels sit at 10, 32 and 54, the bar at 80 and the
        ' button row at 108. The client height is then 144 with the cancel button, or 112 without
        ' it.
        MyBase.New()
        Me.Text = "処理中"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Dim intY As Integer = 10
        For Each strStep As String In PI_Steps
            Dim lbl As New Label With {.Text = strStep, .AutoSize = False, .ForeColor = Color.Gray}
            lbl.SetBounds(20, intY, 300, 20)
            Me.Controls.Add(lbl)
            m_lblSteps.Add(lbl)
            intY += 22
        Next
        m_pbr.SetBounds(20, intY + 4, 300, 20)
        Me.Controls.Add(m_pbr)
        intY += 32
        m_btnCancel.Text = "キャンセル"
        m_btnCancel.SetBounds(120, intY, 100, 26)
        m_btnCancel.Visible = PI_CanCancel
        Me.Controls.Add(m_btnCancel)
        Me.ClientSize = New Size(340, intY + If(PI_CanCancel, 36, 4))
        If PI_Owner IsNot Nothing Then
            Me.StartPosition = FormStartPosition.Manual
            ' The position is computed from the owner's outer bounds so the dialog is centred over
            ' it. Without an owner, the Else branch keeps CenterParent.
            Me.Location = New Point(PI_Owner.Left + (PI_Owner.Width - Me.Width) \ 2, PI_Owner.Top + (PI_Owner.Height - Me.Height) \ 2)
            ' Showing with an owner keeps this form above the calling screen.
            Me.Show(PI_Owner)
        Else
            Me.Show()
        End If
        ' Refresh paints synchronously, so the labels and bar appear right away even if the caller
        ' then keeps the UI thread busy with its work.
        Me.Refresh()
    End Sub

    '********************************************************************************
    '*  機能   : 進捗バーの最大値・最小値・現在値を設定する
    '********************************************************************************
    Public Sub SetBarValue(ByVal PI_Max As Integer, ByVal PI_Min As Integer, ByVal PI_Value As Integer)
        ' Minimum is set first, and Maximum is never below it. Value is then clamped into the
        ' range because ProgressBar rejects out-of-range values. Example: Max 5, Min 10, Value 20
        ' gives the range 10 to 10 with Value 10.
        m_pbr.Minimum = PI_Min
        m_pbr.Maximum = Math.Max(PI_Min, PI_Max)
        m_pbr.Value = Math.Min(Math.Max(PI_Value, m_pbr.Minimum), m_pbr.Maximum)
        Me.Refresh()
    End Sub

    '********************************************************************************
    '*  機能   : 工程 PI_Step を実行中にして進捗バーを1つ進める
    '********************************************************************************
    Public Sub CountUp(ByVal PI_Step As Integer)
        SetCurrentStep(PI_Step)
        ' Advances by one but stops at Maximum, so calls beyond the planned count leave the bar
        ' full instead of failing.
        If m_pbr.Value < m_pbr.Maximum Then m_pbr.Value += 1
        Me.Refresh()
    End Sub

    '********************************************************************************
    '*  機能   : 工程 PI_Step を実行中にして進捗バーを PI_Value / PI_Max にする
    '********************************************************************************
    Public Sub ShowProgress(ByVal PI_Step As Integer, ByVal PI_Value As Integer, ByVal PI_Max As Integer)
        SetCurrentStep(PI_Step)
        ' Minimum is fixed at 0, so Value 3 with Max 10 shows 30 percent; a Max of 0 or less
        ' collapses the range to 0.
        SetBarValue(PI_Max, 0, PI_Value)
    End Sub

    ''' <summary>
    ''' Earlier steps turn dark gray, the current step black and bold, and later steps gray. A step
    ''' index equal to the step count marks every label as finished, and a negative index marks none
    ''' as current.
    ''' </summary>
    Private Sub SetCurrentStep(ByVal PI_Step As Integer)
        For ii As Integer = 0 To m_lblSteps.Count - 1
            m_lblSteps(ii).ForeColor = If(ii < PI_Step, Color.DarkGray, If(ii = PI_Step, Color.Black, Color.Gray))
            m_lblSteps(ii).Font = New Font(Me.Font, If(ii = PI_Step, FontStyle.Bold, FontStyle.Regular))
        Next
    End Sub

    Private Sub m_btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles m_btnCancel.Click
        ' The click is handled only when the UI thread processes messages, so the caller must let
        ' messages run between units of work and poll CancelClicked. Disabling the button keeps a
        ' second click from arriving.
        CancelClicked = True
        m_btnCancel.Enabled = False
    End Sub

End Class
