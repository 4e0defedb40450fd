' Runs an unattended bulk CSV export for up to three data kinds (sales, collection, stock), driven
' by string flags and date ranges instead of a screen. BatchStart validates the inputs into the
' shared m_joken conditions and finds the output folder from the program INI file. For each
' enabled kind, in fixed order, it rotates older numbered copies of that kind's CSV and deletes
' the current file. It then calls GetData to fill the shared m_ds and hands the result to
' WriteExportFile. GetData rebuilds m_ds for one kind at a time, so each write must happen before
' the next kind is fetched.
Imports System.IO

Partial Module MDL_BI01_001
#Region "定数宣言"
#End Region

#Region "一括出力バッチ処理"
    ''' <summary>
    ''' 一括出力バッチ処理
    ''' </summary>
    ''' <param name="PI_chkUri">検索条件 売上("uri_on")</param>
    ''' <param name="PI_chkUri_DENYMDFR">検索条件売上-日付範囲 From</param>
    ''' <param name="PI_chkUri_DENYMDTO">検索条件売上-日付範囲 To</param>
    ''' <param name="PI_chkKai">検索条件 回収("kai_on")</param>
    ''' <param name="PI_chkKai_KAIYMDFR">検索条件回収-日付範囲 From</param>
    ''' <param name="PI_chkKai_KAIYMDTO">検索条件回収-日付範囲 To</param>
    ''' <param name="PI_chkZai">検索条件 在庫("zai_on")</param>
    ''' <param name="PI_chkZai_ZAIYMDFR">検索条件在庫-日付範囲 From</param>
    ''' <param name="PI_chkZAI_ZAIYMDTO">検索条件在庫-日付範囲 To</param>
    ''' <param name="PI_RIREKISU">出力世代数(1～10)</param>
    ''' <param name="PO_ErrMsg">エラー内容（戻り）</param>
    ''' <returns>0:正常終了 / 0以外:エラー</returns>
    ''' <remarks></remarks>
    Public Function BatchStart(ByVal PI_chkUri As String _
                             , ByVal PI_chkUri_DENYMDFR As String _
                             , ByVal PI_chkUri_DENYMDTO As String _
                             , ByVal PI_chkKai As String _
                             , ByVal PI_chkKai_KAIYMDFR As String _
                             , ByVal PI_chkKai_KAIYMDTO As String _
                             , ByVal PI_chkZai As String _
                             , ByVal PI_chkZai_ZAIYMDFR As String _
                             , ByVal PI_chkZAI_ZAIYMDTO As String _
                             , ByVal PI_RIREKISU As Integer _
                             , ByRef PO_ErrMsg As String _
                             ) As Integer
        ' Stays -255 on every error path, including each Exit Try, so callers get -255 for any
        ' failure and 0 only when every enabled kind was written.
        Dim WR_Ret As Integer = -255                  '戻り値
        Dim WR_ChkRet As Integer

        Dim WR_DataKBN As String = ""
        Dim WR_Uri As Integer = 0
        Dim WR_Kai As Integer = 0
        Dim WR_Zai As Integer = 0

        Dim WR_DataDirPath As String = ""
        Dim WR_ItemValue As String = "" '

        Dim WR_Daisei As Integer = 0
        Dim WR_PathName As String = ""
        Dim WR_PathName1 As String = ""

        Try
            ' Cleared first so that a caller seeing a non-zero return with an empty message knows
            ' no validation text was set.
            PO_ErrMsg = ""
            ' 画面を開かないので、回収予定の作成が使う回収方法マスタのクラスをここで作る
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)

            'チェック
            '--売上
            If PI_chkUri = "uri_on" Or PI_chkUri = "URI_ON" Then
                ' Only the all-lower or all-upper spellings switch a kind on; any other value,
                ' including mixed case such as "Uri_On" or an empty string, leaves it off.
                m_joken.chkUri = True
            Else
                m_joken.chkUri = False
            End If

            '--回収
            If PI_chkKai = "kai_on" Or PI_chkKai = "KAI_ON" Then
                m_joken.chkKai = True
            Else
                m_joken.chkKai = False
            End If

            '--在庫
            If PI_chkZai = "zai_on" Or PI_chkZai = "ZAI_ON" Then
                m_joken.chkZai = True
            Else
                m_joken.chkZai = False
            End If

            '--売上-日付範囲 From/To
            If PI_chkUri_DENYMDFR.Trim <> "" And PI_chkUri_DENYMDTO.Trim <> "" Then
                ' Range checks run only when both ends are non-blank and the kind is enabled, so a
                ' single open-ended bound never fails here.
                If m_joken.chkUri = True Then
                    ' The bounds are compared as trimmed text, not as dates, so the order check is
                    ' only meaningful when both values share the same fixed-width format; the
                    ' format itself is checked later by Com06_CheckYmd.
                    If PI_chkUri_DENYMDFR.Trim > PI_chkUri_DENYMDTO.Trim Then
                        PO_ErrMsg = "売上日/納期の範囲指定が不正です"
                        Exit Try
                    End If
                End If
            End If

            '--回収-日付範囲 From/To
            If PI_chkKai_KAIYMDFR.Trim <> "" And PI_chkKai_KAIYMDTO.Trim <> "" Then
                If m_joken.chkKai = True Then
                    If PI_chkKai_KAIYMDFR.Trim > PI_chkKai_KAIYMDTO.Trim Then
                        PO_ErrMsg = "回収/支払予定日の範囲指定が不正です"
                        Exit Try
                    End If
                End If
            End If

            '--在庫-日付範囲 From/To
            If PI_chkZai_ZAIYMDFR.Trim <> "" And PI_chkZAI_ZAIYMDTO.Trim <> "" Then
                If m_joken.chkZai = True Then
                    If PI_chkZai_ZAIYMDFR.Trim > PI_chkZAI_ZAIYMDTO.Trim Then
                        PO_ErrMsg = "在庫データ期間の範囲指定が不正です"
                        Exit Try
                    End If
                End If
            End If

            '両方（全て）とも False のときはエラー
            If m_joken.chkUri = False And m_joken.chkKai = False And m_joken.chkZai = False Then
                ' Reached only after the three range checks, so a bad range on an enabled kind is
                ' reported before this message.
                PO_ErrMsg = "出力項目を１つ以上選択してください"
                Exit Try
            End If

            If m_joken.chkUri = True Then '売上 を使用する場合
                ' A bound that fails Com06_CheckYmd is not an error; it is stored as an empty
                ' string, which leaves that side of the range unset in m_joken.
                WR_ChkRet = Com06_CheckYmd(PI_chkUri_DENYMDFR.Trim)
                If WR_ChkRet = 0 Then
                    m_joken.DenYmdFr = PI_chkUri_DENYMDFR.Trim
                Else
                    m_joken.DenYmdFr = ""
                End If
                WR_ChkRet = Com06_CheckYmd(PI_chkUri_DENYMDTO.Trim)
                If WR_ChkRet = 0 Then
                    m_joken.DenYmdTo = PI_chkUri_DENYMDTO.Trim
                Else
                    m_joken.DenYmdTo = ""
                End If
            Else
                ' Disabled kinds get empty bounds so values from an earlier call cannot carry over
                ' in the shared m_joken.
                m_joken.DenYmdFr = ""
                m_joken.DenYmdTo = ""
            End If

            If m_joken.chkKai = True Then '回収 を使用する場合
                WR_ChkRet = Com06_CheckYmd(PI_chkKai_KAIYMDFR.Trim)
                If WR_ChkRet = 0 Then
                    m_joken.KaiYmdFr = PI_chkKai_KAIYMDFR.Trim
                Else
                    m_joken.KaiYmdFr = ""
                End If
                WR_ChkRet = Com06_CheckYmd(PI_chkKai_KAIYMDTO.Trim)
                If WR_ChkRet = 0 Then
                    m_joken.KaiYmdTo = PI_chkKai_KAIYMDTO.Trim
                Else
                    m_joken.KaiYmdTo = ""
                End If
            Else
                m_joken.KaiYmdFr = ""
                m_joken.KaiYmdTo = ""
            End If

            If m_joken.chkZai = True Then '在庫 を使用する場合
                WR_ChkRet = Com06_CheckYmd(PI_chkZai_ZAIYMDFR.Trim)
                If WR_ChkRet = 0 Then
                    m_joken.ZaiYmdFr = PI_chkZai_ZAIYMDFR.Trim
                Else
                    m_joken.ZaiYmdFr = ""
                End If
                WR_ChkRet = Com06_CheckYmd(PI_chkZAI_ZAIYMDTO.Trim)
                If WR_ChkRet = 0 Then
                    m_joken.ZaiYmdTo = PI_chkZAI_ZAIYMDTO.Trim
                Else
                    m_joken.ZaiYmdTo = ""
                End If
            Else
                m_joken.ZaiYmdFr = ""
                m_joken.ZaiYmdTo = ""
            End If

            'データ出力先フォルダ取得
            WR_ChkRet = Com05_IniGet(gstrMyPgIniFullPath, "FRM_BI01_001", "DirNm", WR_ItemValue)
            ' When the INI read fails, WR_DataDirPath stays empty and the Directory.Exists check
            ' below rejects it.
            If WR_ChkRet = 0 Then
                WR_DataDirPath = WR_ItemValue.Trim
            End If

            ' The existence check uses the trimmed value, but the file paths below are built from
            ' the untrimmed WR_ItemValue returned by the INI read.
            If Directory.Exists(WR_DataDirPath) = False Then
                PO_ErrMsg = "エクスポート用フォルダが存在しないかアクセス権限がありません"
                WR_DataDirPath = ""
                Exit Try
            End If

            '世代管理を行う(最低の1は常に操作対象)
            If PI_RIREKISU = 1 Or PI_RIREKISU = 0 Then
                WR_Daisei = 0
            Else
                WR_Daisei = PI_RIREKISU - 1
            End If

            ' Index 0, 1 and 2 mean sales, collection and stock; the same index is passed to
            ' GetData and WriteExportFile, so kinds are always processed in this order.
            For i As Integer = 0 To 2
                If (i = 0 And m_joken.chkUri = True) OrElse (i = 1 And m_joken.chkKai = True) OrElse (i = 2 And m_joken.chkZai = True) Then
                    If i = 0 Then   '売上粗利分析用_csv
                        '実在する最大の世代を探す
                        For j As Integer = 2 To PI_RIREKISU - 1
                            Com05_PathBuild(WR_ItemValue, "売上粗利分析用_" & CStr(j) & ".csv", WR_PathName)
                            If File.Exists(WR_PathName) = True Then
                            Else
                                WR_Daisei = j - 1
                                Exit For
                            End If
                        Next

                        ' Walking from the highest number down means each copy target has already
                        ' been saved one step higher before it is overwritten. With PI_RIREKISU =
                        ' 3: _3 goes to _4, then _2 to _3, and the current file to _2 below. With
                        ' 0 or 1 the loop does not run.
                        For j As Integer = PI_RIREKISU To 2 Step -1
                            Com05_PathBuild(WR_ItemValue, "売上粗利分析用_" & CStr(j) & ".csv", WR_PathName)
                            Com05_PathBuild(WR_ItemValue, "売上粗利分析用_" & CStr(j + 1) & ".csv", WR_PathName1)
                            If File.Exists(WR_PathName) = True Then
                                File.Copy(WR_PathName, WR_PathName1, True)
                                WR_PathName = WR_PathName1
                            End If
                        Next
                        ' The current file always becomes _2, even when the loop above did not
                        ' run.
                        Com05_PathBuild(WR_ItemValue, "売上粗利分析用.csv", WR_PathName)
                        Com05_PathBuild(WR_ItemValue, "売上粗利分析用_2.csv", WR_PathName1)
                        If File.Exists(WR_PathName) = True Then
                            File.Copy(WR_PathName, WR_PathName1, True)
                            WR_PathName = WR_PathName1
                        End If

                        ' Built by plain concatenation with a backslash rather than
                        ' Com05_PathBuild; this is the path deleted below and then written by
                        ' WriteExportFile.
                        m_joken.FilePath = (WR_ItemValue & "\売上粗利分析用.csv")

                    ElseIf i = 1 Then   '回収支払予定確認用_csv
                        '実在する最大の世代を探す
                        For j As Integer = 2 To PI_RIREKISU - 1
                            Com05_PathBuild(WR_ItemValue, "回収支払予定確認用_" & CStr(j) & ".csv", WR_PathName)
                            If File.Exists(WR_PathName) = True Then
                            Else
                                WR_Daisei = j - 1
                                Exit For
                            End If
                        Next

                        For j As Integer = PI_RIREKISU To 2 Step -1
                            Com05_PathBuild(WR_ItemValue, "回収支払予定確認用_" & CStr(j) & ".csv", WR_PathName)
                            Com05_PathBuild(WR_ItemValue, "回収支払予定確認用_" & CStr(j + 1) & ".csv", WR_PathName1)
                            If File.Exists(WR_PathName) = True Then
                                File.Copy(WR_PathName, WR_PathName1, True)
                                WR_PathName = WR_PathName1
                            End If
                        Next
                        Com05_PathBuild(WR_ItemValue, "回収支払予定確認用.csv", WR_PathName)
                        Com05_PathBuild(WR_ItemValue, "回収支払予定確認用_2.csv", WR_PathName1)
                        If File.Exists(WR_PathName) = True Then
                            File.Copy(WR_PathName, WR_PathName1, True)
                            WR_PathName = WR_PathName1
                        End If

                        m_joken.FilePath = (WR_ItemValue & "\回収支払予定確認用.csv")
                    ElseIf i = 2 Then   '在庫分析用_csv
                        '実在する最大の世代を探す
                        For j As Integer = 2 To PI_RIREKISU - 1
                            Com05_PathBuild(WR_ItemValue, "在庫分析用_" & CStr(j) & ".csv", WR_PathName)
                            If File.Exists(WR_PathName) = True Then
                            Else
                                WR_Daisei = j - 1
                                Exit For
                            End If
                        Next

                        For j As Integer = PI_RIREKISU To 2 Step -1
                            Com05_PathBuild(WR_ItemValue, "在庫分析用_" & CStr(j) & ".csv", WR_PathName)
                            Com05_PathBuild(WR_ItemValue, "在庫分析用_" & CStr(j + 1) & ".csv", WR_PathName1)
                            If File.Exists(WR_PathName) = True Then
                                File.Copy(WR_PathName, WR_PathName1, True)
                                WR_PathName = WR_PathName1
                            End If
                        Next
                        Com05_PathBuild(WR_ItemValue, "在庫分析用.csv", WR_PathName)
                        Com05_PathBuild(WR_ItemValue, "在庫分析用_2.csv", WR_PathName1)
                        If File.Exists(WR_PathName) = True Then
                            File.Copy(WR_PathName, WR_PathName1, True)
                            WR_PathName = WR_PathName1
                        End If

                        m_joken.FilePath = (WR_ItemValue & "\在庫分析用.csv")
                    End If

                    'エクスポートファイル（csv）が存在する場合、既に存在する同名のファイルを削除する
                    Try
                        ' File.Delete does not throw when the file is absent, so this fails only
                        ' for cases such as a locked file or missing permission. A failure returns
                        ' -255 at once and skips the remaining kinds.
                        File.Delete(m_joken.FilePath)
                    Catch ex As Exception
                        PO_ErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                        Return WR_Ret
                    End Try

                    ' GetData replaces m_ds, so the row check and write below always see this
                    ' kind's data only.
                    WR_ChkRet = GetData(i, PO_ErrMsg)
                    If WR_ChkRet < 0 Then
                        Exit Try
                    End If
                    ' Zero rows counts as failure: the run stops with -255, and any kinds already
                    ' written earlier in this loop stay on disk.
                    If m_ds.Tables(0).Rows.Count = 0 Then
                        If i = 0 Then
                            PO_ErrMsg = "売上粗利分析用の集計結果は０件でした。"
                        ElseIf i = 1 Then
                            PO_ErrMsg = "回収支払予定確認用の集計結果は０件でした。"
                        ElseIf i = 2 Then
                            PO_ErrMsg = "在庫分析用の集計結果は０件でした。"
                        End If
                        Exit Try

                    End If

                    ' WriteExportFile reads the m_ds just filled for index i and writes it to the
                    ' path that was just cleared.
                    WR_ChkRet = WriteExportFile(i, m_joken.FilePath, PO_ErrMsg)
                    If WR_ChkRet < 0 Then
                        Exit Try
                    End If
                End If
            Next

            ' Set only after the loop completes without an Exit Try or early Return.
            WR_Ret = 0
            '-------------------------------------------------------------
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the module and BatchStart after the
            ' exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try
        Return WR_Ret
    End Function


#End Region

#Region "一括出力データ取得・集計"
    ''' <summary>
    ''' Fetches the data for one kind (0 sales, 1 collection, 2 stock) into a fresh m_ds. Returns 0
    ''' on success and -255 when the kind's getter returns a negative value or an exception is
    ''' raised.
    ''' </summary>
    Public Function GetData(ByVal PI_DataKbn As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim WR_ChkRet As Integer
        Dim WR_Ret As Integer = -255                  '戻り値

        Try
            ' The previous kind's DataSet is disposed before replacing it, so m_ds never holds
            ' more than one kind's result.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            ' A new empty DataSet is created before dispatch, so even when the getter fails the
            ' shared field is not left Nothing.
            m_ds = New DataSet

            ' An index outside 0 to 2 matches no branch and returns 0 with an empty DataSet that
            ' has no tables.
            If PI_DataKbn = 0 Then
                WR_ChkRet = chkUri_GetData(m_ds, PO_ErrMsg)
                If WR_ChkRet < 0 Then
                    Exit Try
                End If
            ElseIf PI_DataKbn = 1 Then
                WR_ChkRet = chkKai_GetData(m_ds, PO_ErrMsg)
                If WR_ChkRet < 0 Then
                    Exit Try
                End If
            ElseIf PI_DataKbn = 2 Then
                WR_ChkRet = chkZai_GetData(m_ds, PO_ErrMsg)
                If WR_ChkRet < 0 Then
                    Exit Try
                End If
            End If

            ' Reached only when the selected getter did not report a negative result.
            WR_Ret = 0

        Catch ex As Exception
            ' The message names this module and GetData so that failures here can be told apart
            ' from failures in BatchStart.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try
        Return WR_Ret
    End Function

#End Region


End Module
