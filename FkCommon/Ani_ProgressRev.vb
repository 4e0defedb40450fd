Option Explicit On

'********************************************************************************
'*  クラス名 : Ani_ProgressRev
'*  処理     : 処理中アニメーション（横に並んだ点のうち1つが TopDotColor で順に動く）
'*             StartDsp で表示して動かし、EndDsp で止めて隠す
'********************************************************************************
Public Class Ani_ProgressRev
    Inherits Control

    ''' <summary>
    ''' Each tick advances the highlighted dot and repaints; the timer starts in StartDsp, stops in
    ''' EndDsp and is disposed with the control.
    ''' </summary>
    Private WithEvents m_Timer As New Timer
    ''' <summary>
    ''' Index of the highlighted dot. StartDsp resets it to 0, and each tick wraps it by the current
    ''' dot count.
    ''' </summary>
    Private m_Pos As Integer = 0

    ''' <summary>先頭の点の色</summary>
    Public Property TopDotColor As Color = Color.OrangeRed

    ''' <summary>点が進む間隔（ミリ秒）</summary>
    Public Property StepInterval As Integer
        Get
            Return m_Timer.Interval
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 are raised to 1, so 0 or -50 gives a 1 ms interval.
            m_Timer.Interval = Math.Max(1, value)
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' With double buffering and all painting done in OnPaint, the repaint on each tick does
        ' not flicker; SupportsTransparentBackColor allows a transparent BackColor.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        m_Timer.Interval = 100
    End Sub

    Public Sub StartDsp()
        m_Pos = 0
        Me.Visible = True
        m_Timer.Start()
        Me.Refresh()
    End Sub

    Public Sub EndDsp()
        m_Timer.Stop()
        Me.Visible = False
    End Sub

    Private Function DotCount() As Integer
        ' One square cell per dot, as many as fit across: width 100 and height 20 give 5 dots. A
        ' height of 0 counts as 1, and a control narrower than it is tall still gets one dot.
        Return Math.Max(1, Me.Width \ Math.Max(1, Me.Height))
    End Function

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        ' DotCount is read again on every tick, so the position stays in range after a resize.
        m_Pos = (m_Pos + 1) Mod DotCount()
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The diameter is the height minus a 2-pixel margin on each side, with a minimum of 2.
        Dim intSize As Integer = Math.Max(2, Me.Height - 4)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For ii As Integer = 0 To DotCount() - 1
            Using br As New SolidBrush(If(ii = m_Pos, TopDotColor, Color.FromArgb(96, Me.ForeColor)))
                ' Dot ii starts at x = ii * Height + 2, so with height 20 dot 3 starts at x 62.
                e.Graphics.FillEllipse(br, ii * Me.Height + 2, 2, intSize, intSize)
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then m_Timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
