''' <summary>
''' 入力コントロール共通定義：フォーカス時・フォーカスロスト時・ロック時の色、メモボタンの色、
''' ショートカットキーの一括設定、ドロップダウン状態の取得。
''' </summary>
Public Module CtlDef

#Region " 戻り値 "

    '正常
    Public Const CTL_NORMAL As Integer = 0
    '異常
    Public Const CTL_ERR As Integer = -255

#End Region

#Region " 色定義 "

    'フォーカス時の色
    Public fucusForeColor As Color = Color.Black
    ''' <summary>
    ''' These colors are public mutable fields shared by the whole program, so assigning one changes
    ''' it for every form that reads it afterwards.
    ''' </summary>
    Public fucusBackColor As Color = Color.FromArgb(255, 255, 192)

    'フォーカスロスト時の色
    Public unfucusForeColor As Color = Color.Black
    Public unfucusBackColor As Color = Color.White

    'ロック（ReadOnly）時の色（画面の読取専用欄と同じ色）
    Public lockedForeColor As Color = Color.Black
    Public lockedBackColor As Color = Color.FromArgb(219, 255, 150)

    'メモボタンの色（メモ有／メモ無）
    Public btnColorMemoOn As Color = Color.FromArgb(255, 128, 0)
    Public btnColorMemoOff As Color = Color.FromArgb(51, 153, 153)

#End Region

#Region " ショートカットキー "

    ''' <summary>
    ''' フォーム（またはコンテナ）の入力コントロールすべてにショートカットキーを設定する。
    ''' </summary>
    ''' <param name="PI_Container">対象のフォーム（コンテナ）</param>
    ''' <param name="PI_Shortcut">フォームのGcShortcut</param>
    ''' <param name="PI_SkipNames">設定しない（個別に設定済みの）コントロール名。Nothingは無し</param>
    ''' <param name="PI_FocusKeys">True：Enter／Shift+Enterで次／前のコントロールへ移る</param>
    ''' <remarks>
    ''' 子コントロールをたどり、SetShortcuts_Controlで各コントロールに設定する。
    ''' デザイナで設定済みのキーはそのまま残す。
    ''' </remarks>
    Public Sub SetShortcuts(ByVal PI_Container As Control, ByVal PI_Shortcut As GcShortcut, ByVal PI_SkipNames() As String, ByVal PI_FocusKeys As Boolean)

        If PI_Container Is Nothing OrElse PI_Shortcut Is Nothing Then Exit Sub

        ' Only direct children are walked here; nested containers are handled by the recursive
        ' call below.
        For Each w_Ctl As Control In PI_Container.Controls

            ' A skipped name also skips that control's children, because recursion comes after
            ' this check. The same name list applies at every level.
            If PI_SkipNames IsNot Nothing AndAlso Array.IndexOf(PI_SkipNames, w_Ctl.Name) >= 0 Then Continue For

            ' Nothing for skip actions means every action may be added. Controls that are not
            ' input controls are filtered out inside SetShortcuts_Control.
            Call SetShortcuts_Control(w_Ctl, PI_Shortcut, Nothing, PI_FocusKeys)

            'パネル・グループ・タブは子コントロールをたどる（スプレッド等の内部には設定しない）
            If (TypeOf w_Ctl Is Panel OrElse TypeOf w_Ctl Is GroupBox OrElse TypeOf w_Ctl Is TabControl OrElse TypeOf w_Ctl Is SplitContainer) AndAlso w_Ctl.HasChildren Then
                Call SetShortcuts(w_Ctl, PI_Shortcut, PI_SkipNames, PI_FocusKeys)
            End If

        Next

    End Sub

    ''' <summary>
    ''' 1つの入力コントロールにショートカットキーを設定する。
    ''' </summary>
    ''' <param name="PI_Control">対象のコントロール</param>
    ''' <param name="PI_Shortcut">フォームのGcShortcut</param>
    ''' <param name="PI_SkipActions">設定しない動作名（"NextControl"等）。Nothingは無し</param>
    ''' <param name="PI_FocusKeys">True：Enter／Shift+Enterで次／前のコントロールへ移る</param>
    ''' <remarks>
    ''' コンボボックス・日付：Spaceでドロップダウンを開閉する。
    ''' 複数行のテキストボックスではEnterは改行のため移動キーを設定しない。
    ''' </remarks>
    Public Sub SetShortcuts_Control(ByVal PI_Control As Control, ByVal PI_Shortcut As GcShortcut, ByVal PI_SkipActions() As String, ByVal PI_FocusKeys As Boolean)

        If PI_Control Is Nothing OrElse PI_Shortcut Is Nothing OrElse Not IsInputControl(PI_Control) Then Exit Sub

        ' The work starts from the control's current keys, so keys set in the designer are kept;
        ' AddShortcut never overwrites them.
        Dim w_Keys As ShortcutCollection = PI_Shortcut.GetShortcuts(PI_Control)

        If TypeOf PI_Control Is GcComboBox OrElse TypeOf PI_Control Is GcDateTime Then
            ' Space is bound to the control itself with its SwitchDropDown action, while the focus
            ' keys below target the shortcut component.
            AddShortcut(w_Keys, Keys.Space, PI_Control, "SwitchDropDown", PI_SkipActions)
        End If

        ' Multiline text boxes get neither Enter nor Shift+Enter, so both keys keep their normal
        ' text behavior there.
        If PI_FocusKeys AndAlso Not (TypeOf PI_Control Is TextBoxBase AndAlso DirectCast(PI_Control, TextBoxBase).Multiline) Then
            AddShortcut(w_Keys, Keys.Enter, PI_Shortcut, "NextControl", PI_SkipActions)
            AddShortcut(w_Keys, Keys.Shift Or Keys.Enter, PI_Shortcut, "PreviousControl", PI_SkipActions)
        End If

        PI_Shortcut.SetShortcuts(PI_Control, w_Keys)

    End Sub

    ''' <summary>
    ''' コンボボックスにショートカットキーを設定する（SetShortcuts_Controlと同じ）。
    ''' </summary>
    Public Sub SetShortcuts_Combo(ByVal PI_Combo As Control, ByVal PI_Shortcut As GcShortcut, ByVal PI_SkipActions() As String, ByVal PI_FocusKeys As Boolean)
        ' No combo type check is done here; any control gets the same treatment as in
        ' SetShortcuts_Control.
        Call SetShortcuts_Control(PI_Combo, PI_Shortcut, PI_SkipActions, PI_FocusKeys)
    End Sub

    ''' <summary>
    ''' ショートカットキーを設定する入力コントロールか（ボタン・スプレッド等は対象外）。
    ''' </summary>
    Private Function IsInputControl(ByVal PI_Control As Control) As Boolean
        ' Buttons, grids and labels fail this test and get no shortcuts; any type derived from one
        ' of these four classes passes.
        Return TypeOf PI_Control Is TextBoxBase OrElse TypeOf PI_Control Is ComboBox OrElse
               TypeOf PI_Control Is CheckBox OrElse TypeOf PI_Control Is RadioButton
    End Function

    ''' <summary>
    ''' キーが未設定で、動作名が除外されていなければ追加する。
    ''' </summary>
    Private Sub AddShortcut(ByVal PI_Keys As ShortcutCollection, ByVal PI_Key As Keys, ByVal PI_Target As Object, ByVal PI_Action As String, ByVal PI_SkipActions() As String)
        ' The skip list is checked before the existing-key test. A key already present always
        ' wins, so calling twice adds nothing new.
        If PI_SkipActions IsNot Nothing AndAlso Array.IndexOf(PI_SkipActions, PI_Action) >= 0 Then Exit Sub
        If PI_Keys.ContainsKey(PI_Key) Then Exit Sub
        PI_Keys.Add(PI_Key, PI_Target, PI_Action)
    End Sub

#End Region

#Region " ドロップダウン状態 "

    ''' <summary>
    ''' 入力カスタムコントロールのドロップダウンリストの状態を返す。
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <returns>ドロップダウンリストが表示中ならTrue、それ以外（Nothing・他のコントロール）はFalse</returns>
    Public Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean

        If sender Is Nothing Then Return False

        ' Select Case True runs the first case whose TypeOf test holds; any other type falls
        ' through to False.
        Select Case True
            Case TypeOf sender Is Ctl_GcColorText
                Return CType(sender, Ctl_GcColorText).DroppedDown
            Case TypeOf sender Is Ctl_GcColorDate
                Return CType(sender, Ctl_GcColorDate).DroppedDown
            Case TypeOf sender Is Ctl_GcColorNum
                Return CType(sender, Ctl_GcColorNum).DroppedDown
            Case TypeOf sender Is Ctl_GcColorCombo
                Return CType(sender, Ctl_GcColorCombo).DroppedDown
        End Select

        Return False

    End Function

#End Region

End Module
