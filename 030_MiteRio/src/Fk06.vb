Option Strict Off
Option Explicit On
Public Module Fk06
	'   モジュール名    : Fk06
	'   処理          : Fk06で使用する定数、関数の定義
	'
	'   機能          : 定数宣言
	'                 : 関数定義
	'   返り値          : 
	'   備考          : 
	'
	'   履歴          : 2008/09/25  作成



	Public Const GC_COLOR_SYUK_KEI As Long = &HC0C0C0    'セル背景色（ｸﾞﾚｰ）
	Public Const GC_COLOR_SYUK As Long = &HE0E0E0    'セル背景色（薄いｸﾞﾚｰ）

	Private Const C_MODULE_NAME As String = "MDL_FK06"

	'********************************************************************************
	'*  機能   : ワークテーブル　クリア処理
	'*  ref    : PI_TblNm...テーブル名
	'*           PO_ErrMsg...エラーメッセージ
	'*  Ret    : 0=正常終了 ,-255=エラー
	'********************************************************************************
	Public Function FK06_ClearWkTbl(ByVal PI_TblNm As String, ByRef PO_ErrMsg As String) As Integer

		'   関数名        : FK06_ClearWkTbl
		'   処理          : ワークテーブルのテーブル削除処理
		'
		'   機能          : ワークテーブルのテーブル削除
		'   返り値          : 0=正常終了 ,<>0=エラー
		'   引数          : PI_TblNm
		'                 : PO_ErrMsg
		'   備考          : 
		'
		'   履歴          : 2008/09/25  作成

		Dim strSQL As String
		Dim retRtn As Integer

		'戻り値
		FK06_ClearWkTbl = -255

		Try
			'ワークテーブルのクリア
			strSQL = "DELETE FROM " & PI_TblNm & " WHERE TANID = '" & Replace(gstrTanmatu, "'", "''") & "'"

			' Only rows whose TANID equals the current terminal are deleted.
			retRtn = gcnnMain.RunSql(strSQL, 0)
			If retRtn <> 0 Then
				PO_ErrMsg = "ワークテーブルのクリアに失敗しました。" & vbNewLine & "（" & PI_TblNm & "）"
				' Leaving here keeps the return value at -255, so the caller sees failure with the
				' message already set.
				Exit Function
			End If

			'戻り値
			FK06_ClearWkTbl = 0

		Catch ex As Exception

			' Frame 0 of a trace taken here is this function, so the message ends with
			' FK06_ClearWkTbl; the return value stays -255.
			Dim StFrame As StackFrame = New StackTrace().GetFrame(0)

			'エラーメッセージの退避
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & StFrame.GetMethod().ToString

		Finally

		End Try

	End Function

End Module
