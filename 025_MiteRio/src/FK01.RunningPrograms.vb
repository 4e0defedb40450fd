' Keeps a per-terminal record of running programs in table C14_ACTIVE_PG, checks whether a listed
' program's window still exists, brings a given window to the front, and loads the company name
' into globals. Rows are keyed by terminal (gstrTanmatu), program ID and company code (gstrKaiCd),
' and SQL runs through the shared gcnnMain connection. FK01_FncCheckHyojiPG returns a handle that
' FK01_FncToTopGamen or FK01_FncToTopGamenEx can then raise. Every function starts its result at
' -255 and sets it to 0 only after its last step. Any exception becomes a message in PO_ErrMsg
' rather than being rethrown.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Module FK01

    '''=========================================================================
    '''<summary>起動プログラムテーブルを更新する</summary>
    '''<param name="PI_PgId">(INPUT)プログラムID</param>
    '''<param name="PI_hWnd">(INPUT)ウィンドウハンドル</param>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>
    '''           0 = 正常終了
    '''  それ以外 = 異常終了
    '''</returns>
    '''=========================================================================
    Public Function FK01_UpdateActivePG(ByVal PI_PgId As String, _
                                         ByRef PI_hWnd As System.IntPtr, _
                                         ByRef PO_ErrMsg As String) _
                                          As Integer
        Dim lngRecNum As Integer
        Dim udtRet As com01def.Com01Err
        Dim strSql As String
        Dim intRet As Integer
        Try
            ' -255 stays the result on every early Exit Try and on any exception, so callers can
            ' treat any nonzero value as failure.
            intRet = -255                                               '復帰値初期化

            PO_ErrMsg = ""                                              'エラーメッセージ初期化
            ' PI_PgId is ByVal, so trimming changes only the local copy; the trimmed value feeds
            ' both the empty check and the WHERE clause.
            PI_PgId = Trim(PI_PgId)

            'ライセンス無の場合、処理終了
            If gstrTanmatu = GC_NO_LICENCE_TANMATU_ID Then
                ' On the no-licence terminal ID the table is left untouched and the call still
                ' reports success.
                intRet = 0
                Exit Try
            End If

            'プログラムID存在チェック
            If PI_PgId = "" Then
                ' The result is still -255 here, so an empty program ID counts as a failure.
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '起動プログラムテーブルをロックする
            strSql = ""
            ' The UPDATE writes the handle, the value from GetSvrTime, the input user and an
            ' incremented CNTER to the single row for this terminal, program and company.
            strSql = strSql & "UPDATE C14_ACTIVE_PG "
            strSql = strSql & "SET"
            ' The handle is narrowed to Integer and stored as text, for example a handle of &H1A2B
            ' is written as '6699'.
            strSql = strSql & " HWND = '" & CStr(CInt(PI_hWnd)) & "', "
            strSql = strSql & " MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', "
            strSql = strSql & " INPMAN = '" & gstrInpMan & "', "
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "WHERE"
            strSql = strSql & " TANID = '" & gstrTanmatu & "'" & " AND "
            ' Single quotes in the program ID are doubled so the literal stays closed, for example
            ' O'X is written as 'O''X'.
            strSql = strSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "'" & " AND "
            strSql = strSql & " KAISYA_CD = '" & gstrKaiCd & "' "
            udtRet = gcnnMain.RunSql(strSql, lngRecNum)
            If udtRet <> com01def.Com01Err.Ok Then
                ' A lock error gets its own message but still returns -255, unlike
                ' FK01_FncCheckHyojiPG, which returns -25 for a lock error.
                If udtRet = com01def.Com01Err.LockErr Then
                    PO_ErrMsg = "ロックエラー"
                    Exit Try
                End If
                PO_ErrMsg = "起動PGテーブルの更新に失敗しました。"
                Exit Try
            End If
            intRet = 0
        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method's own frame, so the message ends
            ' with the declaring module and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          st.GetMethod().ReflectedType.ToString & vbCrLf & _
                          st.GetMethod().Name
        Finally
        End Try

        Return intRet
    End Function

    '''=========================================================================
    '''<summary>起動済みプログラム起動画面の確認を行う</summary>
    '''<param name="PI_PgId">(INPUT)プログラムID</param>
    '''<param name="PO_hwnd">(OUTPUT)ウィンドウハンドル</param>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>
    '''     0 = 正常終了
    '''    15 = 起動している（PO_hwndに検索したWinHndを返す）
    '''    -25= ロックエラー
    '''  それ以外 = 異常終了
    '''</returns>
    '''<remarks>指定されたプログラムが起動していないかチェックを行う。</remarks>
    '''=========================================================================
    Public Function FK01_FncCheckHyojiPG(ByVal PI_PgId As String, _
                                         ByRef PO_hwnd As System.IntPtr, _
                                         ByRef PO_ErrMsg As String) _
                                          As Integer
        Dim udtRet As com01def.Com01Err
        Dim rdoADODs As System.Data.DataSet = Nothing
        Dim strSql As String
        Dim typWndPlacement As WINDOWPLACEMENT
        Dim hwnd As IntPtr        ' Pointer to the Window
        Dim intI As Integer
        Dim intRet As Integer

        Try
            intRet = -255                                               '復帰値初期化

            PO_ErrMsg = ""                                              'エラーメッセージ初期化
            ' Assigning Nothing to an IntPtr gives IntPtr.Zero, so callers see zero unless a live
            ' window is found.
            PO_hwnd = Nothing

            'アクティブＰＧテーブル検索
            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " HWND "          'ハンドル
            strSql = strSql & "FROM "
            strSql = strSql & " C14_ACTIVE_PG "
            strSql = strSql & "WHERE"
            ' Rows whose stored handle is 0 are excluded from the search.
            strSql = strSql & " HWND <> 0 AND "
            ' A blank program ID drops the PG_ID condition, so a window of any program registered
            ' for this terminal and company can match.
            If Trim(PI_PgId) <> "" Then
                strSql = strSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            End If
            strSql = strSql & " TANID = '" & gstrTanmatu & "' AND "
            strSql = strSql & " KAISYA_CD = '" & gstrKaiCd & "' "
            rdoADODs = New System.Data.DataSet
            udtRet = gcnnMain.ExecuteAdapter(strSql, rdoADODs, "")
            ' Inv is accepted alongside Ok and is not treated as an error; the row scan below then
            ' simply finds nothing.
            If udtRet <> com01def.Com01Err.Ok And udtRet <> com01def.Com01Err.Inv Then
                If udtRet = com01def.Com01Err.LockErr Then
                    PO_ErrMsg = "起動PGテーブルがロックエラーです。"
                    ' Only a lock error gets -25; every other read failure keeps -255.
                    intRet = -25
                    Exit Try
                End If
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            With rdoADODs.Tables(0)
                If .Rows.Count <> 0 Then
                    For intI = 0 To .Rows.Count - 1
                        ' The handle stored as text is converted back through CInt, which reverses
                        ' the write done in FK01_UpdateActivePG.
                        hwnd = New IntPtr(CInt(.Rows(intI).Item("HWND")))
                        'ウィンドウサイズの取得
                        If GetWindowPlacement(hwnd, typWndPlacement) <> 0 Then
                            PO_hwnd = hwnd
                            intRet = 15
                            ' Leaving here skips the explicit Dispose below; the Finally block
                            ' disposes the DataSet instead.
                            Exit Try
                        End If
                    Next
                End If
            End With

            ' Setting the variable to Nothing after disposing keeps the Finally block from
            ' disposing it a second time.
            rdoADODs.Dispose()
            rdoADODs = Nothing

            ' Reached when no row was found or none had a live window, meaning the program is
            ' treated as not running.
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          st.GetMethod().ReflectedType.ToString & vbCrLf & _
                          st.GetMethod().Name
        Finally
            Try
                ' Errors from Dispose are swallowed so they cannot replace the result or message
                ' set above.
                If Not rdoADODs Is Nothing Then
                    rdoADODs.Dispose()
                End If
            Catch ex As Exception
                'エラーの場合でもなにもしない
            End Try
        End Try

        Return intRet
    End Function

    '''=========================================================================
    '''<summary>指定された画面を手前に表示する</summary>
    '''<param name="PI_hwnd">(INPUT)ウィンドウハンドル</param>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>
    '''     0 = 正常終了
    '''  それ以外 = 異常終了
    '''</returns>
    '''=========================================================================
    Public Function FK01_FncToTopGamen(ByRef PI_hwnd As IntPtr, _
                                        ByRef PO_ErrMsg As String) _
                                        As Integer
        Dim typWndPlacement As WINDOWPLACEMENT
        Dim intRet As Integer

        Try
            intRet = -255                                               '復帰値初期化
            PO_ErrMsg = ""                                              'エラーメッセージ初期化

            'ハンドルの設定がない場合
            If PI_hwnd = Nothing Then
                ' IntPtr compared with Nothing is a comparison with IntPtr.Zero, so only a zero
                ' handle is rejected here.
                PO_ErrMsg = "画面のハンドルが指定されていません"
                Exit Try
            End If

            'ウィンドウサイズの取得
            GetWindowPlacement(PI_hwnd, typWndPlacement)
            '手前に表示するためには、最小化解除が必要
            If typWndPlacement.showCmd <> SW_SHOWMAXIMIZED Then
                '通常領域にする
                typWndPlacement.showCmd = SW_RESTORE
            End If
            'ウィンドウサイズの設定
            SetWindowPlacement(PI_hwnd, typWndPlacement)
            '最前面に移動
            BringWindowToTop(PI_hwnd)
            ' The placement is read, and showCmd is set to SW_RESTORE unless the window is
            ' maximized, so a minimized window is restored while a maximized one stays maximized.
            ' BringWindowToTop then raises it. The API return values are not examined, so 0 is
            ' returned even when the handle no longer names a window.
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          st.GetMethod().ReflectedType.ToString & vbCrLf & _
                          st.GetMethod().Name
        Finally
        End Try

        Return intRet
    End Function

    '''=========================================================================
    '''<summary>指定された画面を手前に表示する-(HUSプログラムのみ)</summary>
    '''<param name="PI_hwnd">(INPUT)ウィンドウハンドル</param>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>
    '''     0 = 正常終了
    '''  それ以外 = 異常終了
    '''</returns>
    '''=========================================================================
    Public Function FK01_FncToTopGamenEx(ByRef PI_hwnd As IntPtr, _
                                        ByRef PO_ErrMsg As String) _
                                        As Integer
        Dim typWndPlacement As WINDOWPLACEMENT
        Dim intRet As Integer

        Try
            intRet = -255                                               '復帰値初期化
            PO_ErrMsg = ""                                              'エラーメッセージ初期化

            'ハンドルの設定がない場合
            If PI_hwnd = Nothing Then
                ' The same zero-handle test as in FK01_FncToTopGamen.
                PO_ErrMsg = "画面のハンドルが指定されていません"
                Exit Try
            End If

            'ウィンドウサイズの取得
            GetWindowPlacement(PI_hwnd, typWndPlacement)
            '手前に表示するためには、最小化解除が必要
            If typWndPlacement.showCmd <> SW_SHOWMAXIMIZED Then
                '通常領域にする
                typWndPlacement.showCmd = SW_RESTORE
            End If
            'ウィンドウサイズの設定
            SetWindowPlacement(PI_hwnd, typWndPlacement)
            '最前面に移動
            SetForegroundWindow(PI_hwnd)
            ' The restore steps match FK01_FncToTopGamen, but the window is raised with
            ' SetForegroundWindow instead of BringWindowToTop. The API return values are likewise
            ' not examined.
            intRet = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          st.GetMethod().ReflectedType.ToString & vbCrLf & _
                          st.GetMethod().Name
        Finally
        End Try

        Return intRet
    End Function

    '''=========================================================================
    '''<summary>会社情報設定処理</summary>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>0=正常終了、0以外=異常終了</returns>
    '''=========================================================================
    Private Function FK01_SetKaisyaNm(ByRef PO_ErrMsg As String) As Integer
        Dim udtRet As com01def.Com01Err
        Dim rdoADODs As System.Data.DataSet = Nothing
        Dim strSql As String
        Dim intRet As Integer

        Try
            intRet = -255                                               '復帰値初期化

            PO_ErrMsg = ""                                              'エラーメッセージ初期化

            '会社マスタの読み込み
            strSql = ""
            strSql = strSql & "SELECT * FROM M02_KAISYA "
            strSql = strSql & " WHERE "
            strSql = strSql & " KAISYA_CD = '" & gstrKaiCd & "' "
            rdoADODs = New System.Data.DataSet
            udtRet = gcnnMain.ExecuteAdapter(strSql, rdoADODs, "")
            ' Negative codes are treated as read failures. Inv is handled separately just below as
            ' the no-data case.
            If udtRet < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' With Inv there is no row 0, so this check must come before the row access below.
            If udtRet = com01def.Com01Err.Inv Then     'データなし
                PO_ErrMsg = "会社データがありません。"
                Exit Try
            End If

            '会社名の設定
            gstrKaiMei = CStr(rdoADODs.Tables(0).Rows(0).Item("KAISYA_NM"))
            ' Both names come from the first returned row and are stored in the module globals
            ' gstrKaiMei and gstrKaiRyk. A DBNull in either column makes CStr throw, so the Catch
            ' sets the message and -255 is returned.
            gstrKaiRyk = CStr(rdoADODs.Tables(0).Rows(0).Item("KAISYA_RM"))

            rdoADODs.Dispose()
            rdoADODs = Nothing

            intRet = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          st.GetMethod().ReflectedType.ToString & vbCrLf & _
                          st.GetMethod().Name
        Finally
            Try
                If Not rdoADODs Is Nothing Then
                    rdoADODs.Dispose()
                End If
            Catch ex As Exception
                'エラーの場合でもなにもしない
            End Try
        End Try

        ' 0 means both company globals were set from the company master row for gstrKaiCd.
        Return intRet
    End Function


End Module
