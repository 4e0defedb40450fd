Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_COM01_001
'*  処理     : 処理画面の共通親フォーム
'*             タイトル(pnlTitle/lblFrmTitle)、本体(pnl1)、ファンクションキー(pnlFoot/btnF5～btnF12)
'*             F5～F12 キーとボタンは SubF5Syori～SubF12Syori を呼ぶ。F12 は画面を閉じる
'********************************************************************************
Public Class FRM_COM01_001
    Inherits Form

    ''' <summary>処理ボタンの番号</summary>
    Public Enum SyoriBtnIdxCom
        ''' <summary>
        ''' Each value equals its F-key number. This lets the KeyDown handler turn a key into an
        ''' index by arithmetic.
        ''' </summary>
        F5 = 5
        F6 = 6
        F7 = 7
        F8 = 8
        F9 = 9
        F10 = 10
        F11 = 11
        F12 = 12
    End Enum

    ''' <summary>処理ボタンの状態（0:使用不可 1:使用可 2:選択中）</summary>
    Public Enum SyoriBtnState
        ''' <summary>
        ''' Only OutOfUse disables a button. InUse keeps it enabled and highlights it.
        ''' </summary>
        OutOfUse = 0
        CanUse = 1
        InUse = 2
    End Enum

    Protected components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Hidden, but it is set as MainMenuStrip in InitializeComponent.
    ''' </summary>
    Protected Friend WithEvents titleMenu As MenuStrip
    Protected Friend WithEvents pnlTitle As Panel
    Protected Friend WithEvents lblFrmTitle As Label
    ''' <summary>
    ''' Docked Fill between the title and the footer. It is the area left for each screen's own
    ''' controls.
    ''' </summary>
    Protected Friend WithEvents pnl1 As Panel
    Protected Friend WithEvents pnlFoot As Panel
    ''' <summary>
    ''' Buttons are created in the loop in InitializeComponent and stored here. Because these are
    ''' WithEvents fields, that assignment is what attaches the Handles clause of btnF_Click.
    ''' </summary>
    Protected Friend WithEvents btnF5 As Button
    Protected Friend WithEvents btnF6 As Button
    Protected Friend WithEvents btnF7 As Button
    Protected Friend WithEvents btnF8 As Button
    Protected Friend WithEvents btnF9 As Button
    Protected Friend WithEvents btnF10 As Button
    Protected Friend WithEvents btnF11 As Button
    Protected Friend WithEvents btnF12 As Button
    ''' <summary>
    ''' Each label sits above its button and shows the key name, e.g. "F5".
    ''' </summary>
    Protected Friend WithEvents lblF5 As Label
    Protected Friend WithEvents lblF6 As Label
    Protected Friend WithEvents lblF7 As Label
    Protected Friend WithEvents lblF8 As Label
    Protected Friend WithEvents lblF9 As Label
    Protected Friend WithEvents lblF10 As Label
    Protected Friend WithEvents lblF11 As Label
    Protected Friend WithEvents lblF12 As Label

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.titleMenu = New MenuStrip
        Me.pnlTitle = New Panel
        Me.lblFrmTitle = New Label
        Me.pnl1 = New Panel
        Me.pnlFoot = New Panel
        Me.SuspendLayout()

        Me.titleMenu.Dock = DockStyle.Top
        Me.titleMenu.Visible = False

        Me.lblFrmTitle.AutoSize = False
        Me.lblFrmTitle.Dock = DockStyle.Left
        Me.lblFrmTitle.Width = 400
        Me.lblFrmTitle.TextAlign = ContentAlignment.MiddleLeft
        Me.lblFrmTitle.Padding = New Padding(8, 0, 0, 0)
        Me.lblFrmTitle.Font = New Font(Me.Font.FontFamily, 14.0!, FontStyle.Bold)
        Me.lblFrmTitle.ForeColor = Color.White
        Me.lblFrmTitle.BackColor = Color.Transparent

        Me.pnlTitle.Dock = DockStyle.Top
        Me.pnlTitle.Height = 34
        Me.pnlTitle.BackColor = Color.FromArgb(51, 153, 153)
        Me.pnlTitle.Controls.Add(Me.lblFrmTitle)

        Me.pnl1.Dock = DockStyle.Fill

        Me.pnlFoot.Dock = DockStyle.Bottom
        Me.pnlFoot.Height = 42
        For ii As Integer = 0 To 7
            Dim lbl As New Label
            Dim btn As New Button
            lbl.Text = "F" & (ii + 5)
            lbl.Font = New Font(Me.Font.FontFamily, 7.0!)
            lbl.AutoSize = False
            lbl.TextAlign = ContentAlignment.BottomLeft
            lbl.SetBounds(4 + ii * 96, 1, 90, 12)
            btn.SetBounds(4 + ii * 96, 13, 90, 27)
            btn.Name = "btnF" & (ii + 5)
            lbl.Name = "lblF" & (ii + 5)
            btn.UseVisualStyleBackColor = True
            Me.pnlFoot.Controls.Add(lbl)
            Me.pnlFoot.Controls.Add(btn)
            Select Case ii
                Case 0 : Me.btnF5 = btn : Me.lblF5 = lbl
                Case 1 : Me.btnF6 = btn : Me.lblF6 = lbl
                Case 2 : Me.btnF7 = btn : Me.lblF7 = lbl
                Case 3 : Me.btnF8 = btn : Me.lblF8 = lbl
                Case 4 : Me.btnF9 = btn : Me.lblF9 = lbl
                Case 5 : Me.btnF10 = btn : Me.lblF10 = lbl
                Case 6 : Me.btnF11 = btn : Me.lblF11 = lbl
                Case 7 : Me.btnF12 = btn : Me.lblF12 = lbl
            End Select
        Next
        Me.btnF12.Text = "終了"

        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.titleMenu)
        Me.MainMenuStrip = Me.titleMenu
        Me.KeyPreview = True
        Me.ResumeLayout(False)
    End Sub

    '********************************************************************************
    '*  機能   : 処理ボタンの状態を切り替える
    '********************************************************************************
    Protected Sub SyoriBtnChg(ByVal PI_Idx As SyoriBtnIdxCom, ByVal PI_State As SyoriBtnState)
        ' The Idx-to-button mapping lives in GetSyoriBtn. A value outside F5 to F12 returns
        ' Nothing, and the call does nothing.
        Dim btn As Button = GetSyoriBtn(PI_Idx)
        If btn Is Nothing Then Exit Sub
        btn.Enabled = (PI_State <> SyoriBtnState.OutOfUse)
        ' Setting BackColor turns off the themed look. The other branch therefore restores
        ' SystemColors.Control and UseVisualStyleBackColor, so a button leaving InUse looks normal
        ' again.
        If PI_State = SyoriBtnState.InUse Then
            btn.BackColor = Color.FromArgb(255, 224, 160)
        Else
            btn.BackColor = SystemColors.Control
            btn.UseVisualStyleBackColor = True
        End If
    End Sub

    Private Function GetSyoriBtn(ByVal PI_Idx As SyoriBtnIdxCom) As Button
        Select Case PI_Idx
            Case SyoriBtnIdxCom.F5 : Return btnF5
            Case SyoriBtnIdxCom.F6 : Return btnF6
            Case SyoriBtnIdxCom.F7 : Return btnF7
            Case SyoriBtnIdxCom.F8 : Return btnF8
            Case SyoriBtnIdxCom.F9 : Return btnF9
            Case SyoriBtnIdxCom.F10 : Return btnF10
            Case SyoriBtnIdxCom.F11 : Return btnF11
            Case SyoriBtnIdxCom.F12 : Return btnF12
        End Select
        Return Nothing
    End Function

    'ファンクションキーは押せる状態のボタンと同じ動作をする
    Private Sub FRM_COM01_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Only unmodified F5 to F12 are handled. Shift+F5, F1 to F4 and all other keys pass
        ' through untouched.
        If e.Modifiers <> Keys.None OrElse e.KeyCode < Keys.F5 OrElse e.KeyCode > Keys.F12 Then Exit Sub
        ' When CtlDef.GetCustomControlIsDroppedDown reports the active control's drop-down as
        ' open, the key is left to that control. Nothing happens while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) OrElse Not Me.Enabled Then Exit Sub
        ' Keys.F5 to Keys.F12 are consecutive, so for F9 this is F9 - F5 + 5 = 9, which is
        ' SyoriBtnIdxCom.F9.
        Dim btn As Button = GetSyoriBtn(CType(e.KeyCode - Keys.F5 + 5, SyoriBtnIdxCom))
        ' Marked handled even when the button cannot be clicked, so the key never reaches the
        ' focused control.
        e.Handled = True
        ' PerformClick routes the key through btnF_Click, so the key and a mouse click take one
        ' path. A hidden or disabled button ignores its key.
        If btn.Visible AndAlso btn.Enabled Then btn.PerformClick()
    End Sub

    Private Sub btnF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnF5.Click, btnF6.Click, btnF7.Click, btnF8.Click, btnF9.Click, btnF10.Click, btnF11.Click, btnF12.Click
        ' Dispatch goes by the Name given in InitializeComponent ("btnF" & number). Renaming a
        ' button stops its SubFnSyori from being called.
        Select Case CType(sender, Button).Name
            Case "btnF5" : SubF5Syori()
            Case "btnF6" : SubF6Syori()
            Case "btnF7" : SubF7Syori()
            Case "btnF8" : SubF8Syori()
            Case "btnF9" : SubF9Syori()
            Case "btnF10" : SubF10Syori()
            Case "btnF11" : SubF11Syori()
            Case "btnF12" : SubF12Syori()
        End Select
    End Sub

    ''' <summary>
    ''' Empty by default. A derived screen overrides the keys it uses, and SyoriBtnChg controls
    ''' whether each one can fire.
    ''' </summary>
    Protected Overridable Sub SubF5Syori()
    End Sub
    Protected Overridable Sub SubF6Syori()
    End Sub
    Protected Overridable Sub SubF7Syori()
    End Sub
    Protected Overridable Sub SubF8Syori()
    End Sub
    Protected Overridable Sub SubF9Syori()
    End Sub
    Protected Overridable Sub SubF10Syori()
    End Sub
    Protected Overridable Sub SubF11Syori()
    End Sub
    '終了
    Protected Overridable Sub SubF12Syori()
        ' Closing is the default for F12. An override that does not call the base keeps the form
        ' open.
        Me.Close()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
