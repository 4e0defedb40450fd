Option Explicit On

'********************************************************************************
'*  モジュール名 : Com08
'*  処理         : ファイル指定ダイアログの共通関数
'********************************************************************************
Public Module Com08

    '********************************************************************************
    '*  機能   : 保存先ファイルを指定させる
    '*  ref    : PI_Title...タイトル , PI_FileNm...初期ファイル名 , PI_Dir...初期フォルダ
    '*           PO_Path...指定されたフルパス , PO_ErrMsg...エラーメッセージ
    '*  Ret    : 0=指定された , -1=キャンセル , -255=エラー
    '********************************************************************************
    Public Function COM08_ShowOpenFileDialog(ByVal PI_Title As String, ByVal PI_FileNm As String, ByVal PI_Dir As String,
                                             ByRef PO_Path As String, ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255, so any exception leaves -255 with the message in PO_ErrMsg.
        ' PO_ErrMsg is not touched on success or cancel.
        COM08_ShowOpenFileDialog = -255
        Try
            ' A save dialog is used, so the user may type a new file name and the file need not
            ' exist.
            Using dlg As New SaveFileDialog
                dlg.Title = PI_Title
                dlg.FileName = PI_FileNm
                dlg.InitialDirectory = PI_Dir
                Dim strExt As String = IO.Path.GetExtension(PI_FileNm)
                ' The filter comes from the initial file name's extension: "list.csv" gives
                ' "CSVファイル|*.csv" plus an all-files entry. With no extension, no filter is set.
                If strExt <> "" Then dlg.Filter = strExt.TrimStart("."c).ToUpper & "ファイル|*" & strExt & "|すべてのファイル|*.*"
                ' Cancel returns -1 through Using, which still disposes the dialog; PO_Path keeps
                ' its old value.
                If dlg.ShowDialog() <> DialogResult.OK Then Return -1
                PO_Path = dlg.FileName
            End Using
            COM08_ShowOpenFileDialog = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message
        End Try
    End Function

End Module
