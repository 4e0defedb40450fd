' Holds the mode and grid column enumerations of the regular sales schedule form, an ini-writing
' routine, and a date-range handler. After the start field is validated, the end field is raised
' to the start text whenever it compares lower.
Option Explicit On
Imports _Object = System.Object
Imports VB = Microsoft.VisualBasic
Imports GrapeCity.Win.Editors
Partial Public Class RegularSalesScheduleForm
    Inherits FRM_COM01_001

    '================================================================================
    '   定期売上予定表
    '================================================================================

    Private Enum MyMode
        InitErr = 0
        Init
        Display
    End Enum

    '列名
    Private Enum enmCol
        ''' <summary>
        ''' Members number upward from zero, so ListEnd gets 16, the count of columns listed before
        ''' it.
        ''' </summary>
        DataNo

        UriYmd
        ContractSlipNo
        TokskCd
        TokskRm
        ProductCode
        ProductName
        Specification
        Quantity
        Tanka
        Amount
        Gentanka
        Genka

		Remarks
		StopFl
		UriDenNo

		ListEnd
    End Enum

	'EXCEL出力定義

	' =======================================================================
	'　プロシージャ名　：WriteIni
	'　機能概要　　　　：iniファイルを書き出し
	'　戻り値　　　　　：0=正常,-1=エラー
	' =======================================================================
	Private Function WriteIni() As Integer

		Dim MsgString As String = ""
		Dim iRtn As Integer

		' -255 stays as the result only when the Try block is left by an exception; otherwise it
		' becomes 0.
		iRtn = -255

		Try

			iRtn = 0   '正常終了

			Exit Try

		Catch ex As Exception

			Dim st As New System.Diagnostics.StackTrace()
			Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

			MsgString = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

		Finally

			' MsgString is set only in the Catch block, so the warning box appears only after an
			' exception.
			If MsgString <> "" Then
				MessageBox.Show(MsgString, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If

		End Try

		Return iRtn

	End Function

	' =======================================================================
	'　イベント名　　　：開始日付  Validated
	' =======================================================================
	Private Sub txtUriYmFr_Validated(sender As Object, e As EventArgs) Handles txtUriYmFr.Validated

        If sender Is txtUriYmFr Then
            Dim txt As Ctl_GcColorDate = txtUriYmFr
            Dim txtTo As Ctl_GcColorDate = txtUriYmTo
            ' Trimmed texts compare as strings, so an end that is empty or sorts before the start
            ' is overwritten by the start text.
            If Trim(txtTo.Text) < Trim(txt.Text) Then
                txtTo.Text = txt.Text
            End If
        End If

    End Sub

End Class
