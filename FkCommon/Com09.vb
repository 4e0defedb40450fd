Option Explicit On

'********************************************************************************
'*  モジュール名 : Com09
'*  処理         : 画面の位置・フォーカス移動の共通関数
'********************************************************************************
Public Module Com09

    ''' <summary>横位置</summary>
    Public Enum Com09_PosH
        Left = 0
        Center = 1
        Right = 2
    End Enum

    ''' <summary>縦位置</summary>
    Public Enum Com09_PosV
        Top = 0
        Middle = 1
        Bottom = 2
    End Enum

    '********************************************************************************
    '*  機能   : 画面を作業領域の指定位置に置く
    '********************************************************************************
    Public Sub COM09_LocateForm(ByVal PI_Form As Form, ByVal PI_PosH As Com09_PosH, ByVal PI_PosV As Com09_PosV)
        ' WorkingArea is the screen holding the form minus its taskbars, so with several monitors
        ' the form stays on its own screen.
        Dim rect As Rectangle = Screen.FromControl(PI_Form).WorkingArea
        Dim intX As Integer = rect.Left
        Dim intY As Integer = rect.Top
        Select Case PI_PosH
            ' Centring splits the spare space evenly: a 1920-wide area and an 800-wide form give x
            ' = 560 from the area's left edge. Integer division drops any odd pixel.
            Case Com09_PosH.Center : intX = rect.Left + (rect.Width - PI_Form.Width) \ 2
            Case Com09_PosH.Right : intX = rect.Right - PI_Form.Width
        End Select
        Select Case PI_PosV
            Case Com09_PosV.Middle : intY = rect.Top + (rect.Height - PI_Form.Height) \ 2
            Case Com09_PosV.Bottom : intY = rect.Bottom - PI_Form.Height
        End Select
        ' A manual start position makes the form use Location when it is first shown, instead of
        ' placing itself.
        PI_Form.StartPosition = FormStartPosition.Manual
        ' Clamping to the left and top edges keeps the title bar reachable when the form is larger
        ' than the area; the right and bottom edges are not clamped.
        PI_Form.Location = New Point(Math.Max(rect.Left, intX), Math.Max(rect.Top, intY))
    End Sub

    '********************************************************************************
    '*  機能   : PI_Ctl の次（前）のコントロールにフォーカスを移す（Form.SelectNextControl と同じ引数）
    '********************************************************************************
    Public Sub SetFocusToNextControl(ByVal PI_Form As Form, ByVal PI_Ctl As Control, ByVal PI_Forward As Boolean,
                                     ByVal PI_TabStopOnly As Boolean, ByVal PI_Nested As Boolean)
        ' The final True wraps around, so moving forward from the last control selects the first
        ' one.
        PI_Form.SelectNextControl(PI_Ctl, PI_Forward, PI_TabStopOnly, PI_Nested, True)
    End Sub

End Module
