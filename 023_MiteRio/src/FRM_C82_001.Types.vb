' Declares the types behind a maintenance screen: its view modes, the column layout of its list
' grid, permission flags, and the state passed into and out of background update and launch tasks.
' It also holds the routine that runs after a background update finishes. That routine reads the
' update info's result, error text and focus target, plus the launch info's error text. It then
' resets the screen, restores focus and reports messages. Call Initialize on these structures to
' get the unset defaults, because a bare structure leaves Result at Ok (0) and the focus row and
' column at 0.
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.Common
Imports FarPoint.Win.Spread

Partial Public Class FRM_C82_001
    Inherits MiteRio.FRM_COM01_001

#Region " コントロール "

#End Region

#Region " 定数、変数定義 "

    ' クラス定数

#End Region

#Region " 列挙体 "

    ' Viewモード定義
    Private Enum MyMode As Integer
        InitErr = 0 ' 初期化エラー
        KeyInp = 1 ' キー入力（各フィールドのクリア）
        DataInp = 2 ' データ入力（各フィールドの数値などが表示された状態）
    End Enum

    ' 一覧表示部列インデックス定義
    Private Enum fldId As Integer
        DENKU_CD            ' 00:伝区コード
        DENKU_RM            ' 01:伝区名
        GENKAKE_FL_NM       ' 02:現金掛
        EdtBtn              ' 03:チェック
        DelChk              ' 04:削除チェック
        KARI_BMN_FL         ' 05:借方有効部門使用
        KARI_BMN            ' 06:借方 借方部門
        KARI_KMK            ' 07:借方 勘定科目
        KARI_HJO_FL         ' 08:借方 補助科目有
        KARI_HJO            ' 09:借方 補助科目
        KARI_ZEIKEISAN      ' 10:借方 税計算
        KASI_BMN_FL         ' 11:貸方 借方部門使用
        KASI_BMN            ' 12:貸方 貸方部門
        KASI_KMK            ' 13:貸方 勘定科目
        KASI_HJO_FL         ' 14:貸方 補助科目有
        KASI_HJO            ' 15:貸方 補助科目
        KASI_ZEIKEISAN      ' 16:貸方 税計算

        ''' <summary>
        ''' Count_Dsp takes the next value after KASI_ZEIKEISAN (17), which is the number of
        ''' displayed columns. Dummy shares that value, so Count_All becomes 18.
        ''' </summary>
        Count_Dsp
        Dummy = Count_Dsp
        Count_All
    End Enum

    '画面権限
    Private Structure typKengen
        Dim Syokai As Boolean
        Dim Excute As Boolean
    End Structure

#End Region

#Region " 構造体 "

    ' 画面権限
    Private Structure typGamenKyoka
        Dim EditValue As Boolean
        Dim DbKousin As Boolean
        Sub Initialize()
            EditValue = True
            DbKousin = True
        End Sub
    End Structure

#End Region

#Region " バックグラウンドタスク定義関連 "

#Region " 構造体 "
    '背景タスク更新用処理種別列挙体
    Private Enum bgKousinType As Integer
        Empty = 0   'なし
        DataUpdate = 1   '更新データ登録
    End Enum
    '背景タスク更新用処理結果列挙体
    Private Enum bgKousinResult As Integer
        Ok = 0   '正常終了
        Warikomi = 1   'エラー割り込み(更新は実施済み)
        Err = 2   'エラー
    End Enum
    '背景起動情報構造体
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType   '処理種別
        Dim MntYmd As String  '入力された「対象年月日」(yyyyMMdd)
        Dim Result As bgKousinResult  '更新処理結果
        Dim ErrMsg As String  'エラーメッセージ
        Dim FocusRow As Integer   'フォーカスを設定すべき行番号(-1で未設定)
        Dim FocusCol As Integer   'フォーカスを設定すべき列番号(-1で未設定)
        Dim FocusCtl As Control   'フォーカスを設定すべきコントロール(Nothingで未設定)
        Sub Initialize()
            Me.TaskType = bgKousinType.Empty
            Me.MntYmd = ""
            ' Starting at Err means a task that never writes its result is treated as failed.
            Me.Result = bgKousinResult.Err
            Me.ErrMsg = ""
            Me.FocusRow = -1
            Me.FocusCol = -1
            Me.FocusCtl = Nothing
        End Sub
    End Structure

    '画面起動情報構造体
    Private Structure typBgKickInfo      '画面の起動情報構造体
        Dim TaskType As bgKickType   '処理種別
        Dim TagerPdId As String  '呼び出す画面のプロダクトID
        Dim ExeFullPath As String  '起動するEXEファイルのフルパス
        Dim ExeCmdLine As String  '起動時に渡すコマンドライン
        Dim IsEntryOk As Boolean  '起動済化処理(True:済み)
        Dim IsKickOk As Boolean  '起動処理(True:済み)
        Dim ErrMsg As String  'エラーメッセージ
        Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TagerPdId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure
#End Region

#Region " 列挙体"
    Private Enum bgKickResult As Integer       '背景タスク画面起動用処理結果列挙体
        Ok = 0   '正常終了
        Err = 1   'エラー
    End Enum
    '背景タスク画面起動用処理種別列挙体
    Private Enum bgKickType As Integer
        Empty = 0   'なし
    End Enum
#End Region

#Region " デリゲート "
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)
#End Region
#End Region

#Region " 変数定義 "
#End Region

#Region " バックグラウンドタスク後処理 "
    Private Sub SubAfterKousinBtn()       '更新処理完了時処理
        Dim strErr As String = ""

        Try
            ' Only Ok and Warikomi (the update was done despite an error) clear the screen back to
            ' key entry and queue focus on cboTenkiKbn. On Err the entered data stays on screen,
            ' along with any focus target the task set.
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi
                    Call SubChangeMode(MyMode.KeyInp)
                    m_BgKousin.FocusCtl = cboTenkiKbn
            End Select

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the text names this class and
            ' SubAfterKousinBtn, not the method that threw.
            Dim objStackTrace As New StackTrace : Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name '例外発生箇所
        Finally
            '画面を最前面に表示し、使用可能にする
            Call FK01.FK01_FncToTopGamenEx(Me.Handle, "")               '画面を最前面へ
            ' Runs in Finally so the form is shown and re-enabled even if the mode change throws.
            Me.Show() : Me.Enabled = True       '画面の使用不可を解除
            Try
                ' Focus is moved only to an existing, enabled control. Any exception from focusing
                ' is swallowed so the messages below still appear.
                If (Not m_BgKousin.FocusCtl Is Nothing) AndAlso (m_BgKousin.FocusCtl.Enabled = True) Then
                    m_BgKousin.FocusCtl.Focus()       'フォーカス設定
                End If
                ' Cleared after use so a later completion does not reuse a stale target.
                m_BgKousin.FocusCtl = Nothing       '一度フォーカスをセットしたら初期化する
            Catch exErr As Exception        'エラーメッセージ無
            End Try

            'エラー箇所がある場合指摘
            If m_BgKousin.ErrMsg <> "" Then
                ' The update task's own error is shown in a separate box before any exception
                ' text.
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エラー箇所がない場合例外でのエラー設定
            If strErr = "" Then
                ' The launch error text goes ahead of the exception text. With both set, one box
                ' shows the launch message, a blank line, then the exception message with its
                ' class and method.
                strErr = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                strErr = m_BgKick.ErrMsg & vbCrLf & vbCrLf & strErr
            End If
            'エラーメッセージの表示
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
