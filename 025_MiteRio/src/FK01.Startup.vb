Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Win.InputMan
Imports System
Imports System.IO
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Imports VBReport7.Document
Imports VBReport7.Report
Imports VBReport7.Xlsx.Style
Imports VBReport7.Xlsx

Partial Public Module FK01

    ''' <summary>
    ''' Prepares the shared state a screen needs before it opens: launch arguments, working folders,
    ''' per-terminal log and settings files, colours, the database connection string and the user's
    ''' permission mask. When PI_ParamCheck is True it also loads company, period and staff data. It
    ''' returns 0 only when every step succeeds. Any other outcome returns -255 with the reason in
    ''' PO_ErrMsg.
    ''' </summary>
    Public Function FK01_Initialize(ByVal PI_ParamCheck As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim ii, jj, kk As Integer

        ' -255 is kept by every Exit Function below and by the Catch path. Only the assignment
        ' just before Catch sets 0, so callers can treat any non-zero value as failure.
        FK01_Initialize = -255

        Try

            PO_ErrMsg = ""
            ' Resetting here means extra arguments from an earlier call never survive a call made
            ' with PI_ParamCheck False.
            ReDim gstrAddParam(0)

            ' Any previous connection object is replaced. The Finally block closes this new one
            ' whether initialization succeeds or fails.
            gcnnMain = New Com01

            If PI_ParamCheck = True Then

                gstrKaiCd = ""          '現在の会社
                gstrSetlYmd = ""        '現在の決算期
                gstrSyoriYmd = ""       '現在の処理年月
                gstrSyoriYear = ""      '現在の処理年
                gstrSyoriMonth = ""     '現在の処理月(F09 現在の処理月を使用)
                gstrSyoriDay = ""       '現在の処理日
                gstrInpMan = ""         '入力担当者コード
                gstrTanmatu = ""        '端末ID
                gstrTanmatuName = ""    '端末名称
                glngMainMenu_hWnd = 0   'メインメニューのハンドル
                gstrInpBuka = ""        '部課のコード
                gstrInpJigyou = ""      '事業部コード


                Dim ArgArray() As String

                ' Element 0 of GetCommandLineArgs is the program path, so kk is the number of
                ' arguments actually passed.
                ArgArray = System.Environment.GetCommandLineArgs()
                kk = ArgArray.Length - 1

                ' Arguments 1 to 4 are mandatory: company, staff code, terminal ID and terminal
                ' name. With fewer than four, the program was not started the expected way.
                If kk < 4 Then
                    PO_ErrMsg = "メインメニューから起動して下さい。"
                    Exit Function
                End If

                gstrKaiCd = ArgArray(1)
                gstrInpMan = ArgArray(2)
                gstrTanmatu = ArgArray(3)
                gstrTanmatuName = ArgArray(4)

                ReDim gstrAddParam(0)

                ' Extra arguments are stored from index 1 upward, and slot 0 stays unused.
                ' Example: with six arguments, kk is 6, gstrAddParam is sized 0..2, and slots 1
                ' and 2 receive arguments 5 and 6.
                If kk > 4 Then
                    ReDim gstrAddParam(kk - 4)
                    For ii = 1 To kk - 4
                        gstrAddParam(ii) = ArgArray(ii + 4)
                    Next
                End If

            Else
                ' Unlike the other branch, this branch leaves gstrTanmatu and gstrTanmatuName
                ' untouched. The per-terminal folders built below therefore use whatever those two
                ' already hold.
                gstrKaiCd = ""          '現在の会社
                gstrSetlYmd = ""        '現在の決算期
                gstrSyoriYmd = ""       '現在の処理年月
                gstrSyoriYear = ""      '現在の処理年
                gstrSyoriMonth = ""     '現在の処理月(F09 現在の処理月を使用)
                gstrSyoriDay = ""       '現在の処理日
                gstrInpMan = ""         '入力担当者コード
                glngMainMenu_hWnd = 0   'メインメニューのハンドル
                gstrInpBuka = ""        '部課のコード
                gstrInpJigyou = ""      '事業部コード
            End If

            ' Provisional mask only. If a program ID and staff code are present, FK01_GetKengen
            ' replaces it further down.
            If gstrInpMan = GC_ADMIN_TAN_CD Then
                glngKyokaKbn = GC_KENGEN_MASK_ALL
            Else
                glngKyokaKbn = 0
            End If


            Dim strWork As String = ""

            '基本フォルダーの取得
            jj = Com05_PathSeparate(System.Windows.Forms.Application.StartupPath, gstrDirNm, strWork)
            ' gstrDirNm, taken from the startup path, is the root that every later folder except
            ' the per-terminal ones is built from. Each Com05 helper here signals success with 0.
            If jj <> 0 Then
                PO_ErrMsg = "基本フォルダの設定に失敗しました。"
                Exit Function
            End If

            '動画ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_AVI_FOLDERNM, gstrAviDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "動画ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If

            '実行形式ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_VBEXE_FOLDERNM, gstrExeDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "実行形式ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If

            'ログファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_ERRLOG_FOLDERNM, gstrLogDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "ログファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If
            ' The True argument lets the helper make the folder. A non-zero result is reported as
            ' a creation failure. Only the log, temp, manual and per-terminal folders are checked
            ' this way; the others are path-built only.
            jj = Com05_CheckFolderExist(gstrLogDirNm, True)
            If jj <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrLogDirNm & "）の作成に失敗しました。"
                Exit Function
            End If

            '個別ログファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrLogDirNm, gstrTanmatuName, gstrMyLogDirNm)
            ' Nesting by terminal name keeps the logs of terminals sharing one installation apart.
            ' FK01_KillOldLog later cleans only this folder.
            If jj <> 0 Then
                PO_ErrMsg = "ログファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If
            jj = Com05_CheckFolderExist(gstrMyLogDirNm, True)
            If jj <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrMyLogDirNm & "）の作成に失敗しました。"
                Exit Function
            End If

            '画像ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_IMAGE_FOLDERNM, gstrImgDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "画像ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If

            '設定情報ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_REGIST_FOLDERNM, gstrRegDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "設定情報ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If

            '共通設定情報ファイルのフォルダー取得
            Dim strWork1 As String
            strWork1 = ""
            ' An optional CommonRegDir entry redirects gstrRegDirNm to a shared settings folder. A
            ' missing file, failed read or empty value silently keeps the default. This must run
            ' before the per-terminal settings folder and the MainDB.udl path are derived, because
            ' both are built from gstrRegDirNm.
            jj = Com05_IniGet(gstrRegDirNm & "\ExtraConfig.ini", "Path", "CommonRegDir", strWork1)
            If jj = 0 And strWork1 <> "" Then
                gstrRegDirNm = strWork1
            End If


            '個人の設定情報ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrRegDirNm, gstrTanmatuName, gstrMyRegDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "設定情報ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If
            ' The per-terminal settings folder must exist before the two ini files below are
            ' placed in it.
            jj = Com05_CheckFolderExist(gstrMyRegDirNm, True)
            If jj <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrMyRegDirNm & "）の作成に失敗しました。"
                Exit Function
            End If

            '一時ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_TEMP_FOLDERNM, gstrTmpDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "一時ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If
            jj = Com05_CheckFolderExist(gstrTmpDirNm, True)
            If jj <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrTmpDirNm & "）の作成に失敗しました。"
                Exit Function
            End If

            'マニュアルファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_MANUAL_FOLDERNM, gstrManualDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "マニュアルファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If
            jj = Com05_CheckFolderExist(gstrManualDirNm, True)
            If jj <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrManualDirNm & "）の作成に失敗しました。"
                Exit Function
            End If


            '個別一時ファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrTmpDirNm, gstrTanmatuName, gstrMyTmpDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "一時ファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If
            jj = Com05_CheckFolderExist(gstrMyTmpDirNm, True)
            If jj <> 0 Then
                PO_ErrMsg = "フォルダ（" & gstrMyTmpDirNm & "）の作成に失敗しました。"
                Exit Function
            End If

            'EXCELファイルのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_XLS_FOLDERNM, gstrXlsDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "Excelファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If

            'レポートのフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_REP_FOLDERNM, gstrRepDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "Excelファイルのフォルダ設定に失敗しました。"
                Exit Function
            End If

            'スプレッドのスキンフォルダーの取得
            jj = Com05_PathBuild(gstrDirNm, GC_SKIN_FOLDERNM, gstrSkinDirNm)
            If jj <> 0 Then
                PO_ErrMsg = "スプレッドのカスタムシートスキンのフォルダ設定に失敗しました。"
                Exit Function
            End If


            '基本設定iniファイルパス設定
            jj = Com05_PathBuild(gstrMyRegDirNm, GC_MAIN_INI_FILENM, gstrMyIniFullPath)
            If jj <> 0 Then
                PO_ErrMsg = "基本iniファイルのフルパス設定に失敗しました。"
                Exit Function
            End If
            ' Both ini files are ensured to exist up front, so later reads and writes against
            ' gstrMyIniFullPath and gstrMyPgIniFullPath have a file to work on.
            jj = Com05_CheckFileExist(gstrMyIniFullPath, True)
            If jj <> 0 Then
                PO_ErrMsg = "ファイル（" & gstrMyIniFullPath & "）の作成に失敗しました。"
                Exit Function
            End If

            'プログラム用設定iniファイルパス設定
            jj = Com05_PathBuild(gstrMyRegDirNm, GC_PG_INI_FILENM, gstrMyPgIniFullPath)
            If jj <> 0 Then
                PO_ErrMsg = "プログラムiniファイルのフルパス設定に失敗しました。"
                Exit Function
            End If
            jj = Com05_CheckFileExist(gstrMyPgIniFullPath, True)
            If jj <> 0 Then
                PO_ErrMsg = "ファイル（" & gstrMyPgIniFullPath & "）の作成に失敗しました。"
                Exit Function
            End If

            '実行ログ出力
            If gstrPgID Is Nothing Then
                ' The start entry is written only after the log folders are settled. An empty,
                ' non-Nothing gstrPgID takes the other branch and logs a blank ID.
                FK01_WriteJikkoLog("(PG_IDなし)を起動しました。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
            Else
                FK01_WriteJikkoLog(gstrPgID & "を起動しました。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
            End If

            '色の設定
            gcolorFormBack = Color.FromArgb(CType(240, Byte), CType(245, Byte), CType(240, Byte))           '帳票の背景色
            gcolorFormFore = Color.Black                                                                    '帳票の文字色

            gcolorTitleBack = Color.FromArgb(CType(51, Byte), CType(153, Byte), CType(153, Byte))           'タイトルの背景色
            gcolorTitleFore = Color.White                                                                   'タイトルの文字色

            gcolorLabelBack = Color.FromArgb(CType(153, Byte), CType(221, Byte), CType(187, Byte))          'ラベルの背景色
            gcolorLabelFore = Color.Black                                                                   'ラベルの文字色

            gcolorButtonBack = Color.FromArgb(CType(51, Byte), CType(153, Byte), CType(153, Byte))          'ボタンの背景色
            gcolorButtonFore = Color.White                                                                  'ボタンの文字色

            gcolorGokeiBack = Color.FromArgb(CType(232, Byte), CType(249, Byte), CType(78, Byte))           '合計欄背景色
            gcolorGokeiFore = Color.Black                                                                   '合計欄文字色

            gcolorChangeRow = Color.AliceBlue                                                               '行の背景色
            gcolorLightBlue = Color.FromArgb(CType(188, Byte), CType(248, Byte), CType(233, Byte))          '入力欄の背景色

            gcolorModeNew = Color.MediumSeaGreen                                                            'モード（新規）背景色
            gcolorModeEdt = Color.DeepSkyBlue                                                               'モード（編集）背景色
            gcolorModeDel = Color.IndianRed                                                                 'モード（削除）背景色

            'ヘッダーのアンロック、ロックの場合の背景色を定義
            glngColorUnLock = Color.White
            glngColorLock = Color.PaleGreen


            'DBに接続
            jj = CInt(gcnnMain.SetConnectionString("", gstrRegDirNm & "\MainDB.udl"))
            ' The UDL file is read from gstrRegDirNm, which is the shared folder if
            ' ExtraConfig.ini redirected it. A negative result is failure, and the connection
            ' object supplies the message.
            If jj < 0 Then
                PO_ErrMsg = gcnnMain.ErrorMessage
                Exit Function
            End If


            ' Hands the per-terminal log folder to the connection object.
            gcnnMain.m_logDir = gstrMyLogDirNm

            '権限の取得
            If gstrPgID <> "" And gstrInpMan <> "" Then
                ' A Nothing program ID compares equal to "" in VB and skips this. The return value
                ' is not checked, so a failed lookup leaves the mask at the 0 that FK01_GetKengen
                ' sets first. Initialization then continues.
                jj = FK01_GetKengen(gstrPgID, gstrInpMan, glngKyokaKbn, PO_ErrMsg)
            End If

            ' Only a normally launched program loads master data. The reduced mode ends with the
            ' connection set up and these period globals empty.
            If PI_ParamCheck = True Then

                '自社情報取得
                jj = FK01_SetKaisyaNm(PO_ErrMsg)
                If jj <> 0 Then Exit Function

                '運用設定情報取得
                jj = FK01_GetUnyoInfoComm(PO_ErrMsg)
                If jj <> 0 Then Exit Function

                '必須項目チェック
                If gunyKESSAN_MD = "" Then
                    PO_ErrMsg = "運用設定マスタに決算月日が設定されていません"
                    Exit Function
                End If

                '決算年月日の計算
                jj = FK01_CalcKessanYmd(Today.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), gstrSetlYmd)
                If jj <> 0 Then
                    PO_ErrMsg = "決算年月日の設定に失敗しました。"
                    Exit Function
                End If

                '処理年月日の計算
                Call FK01_CalcSyoriYmd(Today.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo), gstrSyoriYmd)
                ' The split is positional and assumes an eight-character yyyyMMdd result:
                ' characters 1 to 4 become the year, 5 and 6 the month, 7 and 8 the day. The
                ' calculation's return value is not checked.
                gstrSyoriYear = VB.Left(gstrSyoriYmd, 4)
                gstrSyoriMonth = VB.Mid(gstrSyoriYmd, 5, 2)
                gstrSyoriDay = VB.Right(gstrSyoriYmd, 2)

                '変数の初期化
                jj = FK01_GetKinou(PO_ErrMsg)
                If jj <> 0 Then Exit Function

                'ログオン担当者のマスタデータを種々取得
                jj = FK02_Search_Tanto(gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                ' 0 means the staff row was loaded into FK02.gusrFK02_Tanto, and 15 means the row
                ' is gone. Any other code ends initialization without adding a message here.
                Select Case jj
                    Case 0
                    Case 15
                        'データなし
                        PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                    "ログオン担当者のマスタデータが削除されています。"
                        Exit Function
                    Case Else
                        Exit Function
                End Select

                gstrInpBuka = FK02.gusrFK02_Tanto.BUKA_CD                                                   '担当者の部課コード
                gstrInpJigyou = FK02.gusrFK02_Tanto.JIGYOU_CD                                               '担当者の事業部コード

                'デフォルトプリンター名の取得
                If gstrDefaultPrinterNm = "" Then
                    ' A new PrintDocument's settings point at the system default printer. It is
                    ' looked up only while the global is empty, so a name already stored is kept.
                    Dim prn As New System.Drawing.Printing.PrintDocument
                    gstrDefaultPrinterNm = prn.PrinterSettings.PrinterName
                End If

                'C12データ取得
                jj = FK01_GetC12ProgramTable(PO_ErrMsg)
                ' Only a negative result aborts. Zero and positive results let initialization
                ' finish.
                If jj < 0 Then Exit Function
            End If

            ' In the reduced mode most parts of this caption are the empty strings set above.
            gstrFormCaption = gstrKaiCd & " " & Trim(gstrKaiMei) & " / 決算期 : " & gstrSetlYmd & _
                     " / 処理年度 : " & gstrSyoriYear & "年" & gstrSyoriMonth & "月度" & " / 端末ID : " & Trim(gstrTanmatu)
            FK01_Initialize = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the module type
            ' and the method name.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                            New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Runs on success too, so the connection is left closed after initialization.
            gcnnMain.Close()
        End Try

    End Function

    ''' <summary>
    ''' Shutdown counterpart of FK01_Initialize. It releases the program-ID registration only if the
    ''' connection had opened, closes and disposes the connection, writes the end entry to the
    ''' execution log, then deletes error and execution logs older than six months.
    ''' </summary>
    Public Sub FK01_Finalize()

        Dim strErrMsg As String

        strErrMsg = ""

        If Not gcnnMain Is Nothing Then
            ' Clearing the program ID needs a working connection, so it is attempted only after a
            ' successful open.
            If gcnnMain.m_OpenSuccessed = True Then
                Call FK01_FncClear_PGID(gstrPgID, strErrMsg)
            End If
            ' Close and Dispose are guarded separately so a failure in one still lets the other
            ' run. Their errors are ignored, so shutdown always reaches the logging below.
            Try
                gcnnMain.Close()
            Catch ex As Exception

            End Try
            Try
                gcnnMain.Dispose()
            Catch ex As Exception

            End Try
        End If

        '実行ログ出力
        If gstrPgID Is Nothing Then
            ' The end entry is written before old logs are purged. The purge removes only months
            ' before the cutoff, so the current file is never deleted.
            FK01_WriteJikkoLog("(PG_IDなし)を終了します。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
        Else
            FK01_WriteJikkoLog(gstrPgID & "を終了します。端末ID:" & gstrTanmatu & " 担当者コード:" & gstrInpMan)
        End If

        '古いログの削除を行う
        Call FK01_KillOldLog(GC_PREFIX_ERR_LOG)
        Call FK01_KillOldLog(GC_PREFIX_JIKKO_LOG)

    End Sub

    ''' <summary>
    ''' Deletes files named prefix_yyyyMM.log in the per-terminal log folder whose month stamp is
    ''' older than six months before now.
    ''' </summary>
    Public Sub FK01_KillOldLog(ByVal PI_LogPrefix As String)

        Dim strFileNm As String
        Dim strTmp As String

        ' Every error is swallowed, so a locked or missing file can stop the cleanup early but
        ' never breaks shutdown.
        Try
            ' The cutoff is the month six months back, as yyyyMM. The comparison below is strict,
            ' so a file stamped with exactly that month is kept.
            strTmp = Now.AddMonths(-6).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' Each ? matches one character, selecting the month-stamped files for this prefix. The
            ' first Dir call starts the enumeration.
            strFileNm = VB.Dir(gstrMyLogDirNm & "\" & PI_LogPrefix & "_??????.log")
            While strFileNm <> ""

                ' Mid is 1-based, so Length + 2 skips the prefix and the underscore. Example: with
                ' a two-letter prefix, the stamp starts at position 4. Fixed-width six-digit
                ' stamps compare as strings in the same order as numbers.
                If VB.Mid(strFileNm, PI_LogPrefix.Length + 2, 6) < strTmp Then
                    Kill(gstrMyLogDirNm & "\" & strFileNm)
                End If

                ' Dir without arguments continues the enumeration begun above.
                strFileNm = VB.Dir()
            End While

        Catch ex As Exception

        End Try

    End Sub

    '=================================================================================
    '機能      :販売年度情報を取得する処理
    '返り値    :0=正常、0以外：エラー
    '機能説明  :
    '備考      :
    Public Function FK01_GetHanbInfo(ByVal PI_SetlYmd As String, ByRef PO_HanbInfo As gtypHanbInfo, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        Dim dsList As DataSet
        dsList = Nothing

        ' -255 means a read error or exception, and 15 means no row for the requested period.
        ' Callers can tell these two apart.
        FK01_GetHanbInfo = -255

        Try
            PO_ErrMsg = ""

            'データクラスの初期化
            PO_HanbInfo.Initialize()

            '結果格納変数に現在年度を設定
            PO_HanbInfo.SETL_YMD = PI_SetlYmd

            'SQL ステートメント（販売年度マスタの読込み）
            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " * "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C02_HANB_NDO AS HND "
            strSQL = strSQL & "WHERE"
            ' Single quotes are doubled so the value stays a string literal inside the SQL text.
            strSQL = strSQL & " SETL_YMD = '" & Replace(PI_SetlYmd, "'", "''") & "' AND"
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"

            '販売年度マスタの読込み
            dsList = New DataSet
            ' Inv is the connection layer's no-rows result, per the inline comment, and it becomes
            ' return code 15.
            Select Case gcnnMain.ExecuteAdapter(strSQL, dsList, "")
                Case Com01Def.Com01Err.Ok
                    '成功
                Case Com01Def.Com01Err.Inv
                    '該当データなし
                    FK01_GetHanbInfo = 15
                    PO_ErrMsg = "販売年度マスタに指定年度のデータがありません。"
                    Exit Function
                Case Else
                    '失敗
                    PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                    Exit Function
            End Select

            '結果格納変数に現在年度を設定
            PO_HanbInfo.SETL_YMD = CType(dsList.Tables(0).Rows(0).Item("SETL_YMD"), String)
            PO_HanbInfo.KISU = CType(dsList.Tables(0).Rows(0).Item("KISU"), Integer)
            PO_HanbInfo.FROM_YMD = CType(dsList.Tables(0).Rows(0).Item("FROM_YMD"), String)
            PO_HanbInfo.TO_YMD = CType(dsList.Tables(0).Rows(0).Item("TO_YMD"), String)
            PO_HanbInfo.MON_SIMYMD_1 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_1"), String)
            PO_HanbInfo.MON_SIMYMD_2 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_2"), String)
            PO_HanbInfo.MON_SIMYMD_3 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_3"), String)
            PO_HanbInfo.MON_SIMYMD_4 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_4"), String)
            PO_HanbInfo.MON_SIMYMD_5 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_5"), String)
            PO_HanbInfo.MON_SIMYMD_6 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_6"), String)
            PO_HanbInfo.MON_SIMYMD_7 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_7"), String)
            PO_HanbInfo.MON_SIMYMD_8 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_8"), String)
            PO_HanbInfo.MON_SIMYMD_9 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_9"), String)
            PO_HanbInfo.MON_SIMYMD_10 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_10"), String)
            PO_HanbInfo.MON_SIMYMD_11 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_11"), String)
            PO_HanbInfo.MON_SIMYMD_12 = CType(dsList.Tables(0).Rows(0).Item("MON_SIMYMD_12"), String)

            'DataSetを破棄
            dsList.Dispose()
            ' Setting the variable to Nothing after disposing stops the Finally block from
            ' disposing it a second time. The Finally still covers the early exits.
            dsList = Nothing

            FK01_GetHanbInfo = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                            New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            Try
                If Not dsList Is Nothing Then dsList.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Fills the caller's DataSet with every sales-period row for the current company. ByVal passes
    ''' the reference, so the filled tables are visible to the caller. Unlike FK01_GetHanbInfo, an
    ''' empty result returns -255, the same as a read failure, and differs only in the message.
    ''' </summary>
    Public Function FK01_GetHanbInfoAll(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String

        FK01_GetHanbInfoAll = -255

        Try
            PO_ErrMsg = ""

            If PO_ds Is Nothing Then
                PO_ErrMsg = "販売年度情報格納先がNothingです"
                Exit Function
            End If

            'SQL ステートメント（販売年度マスタの読込み）
            strSQL = ""
            strSQL = strSQL & "SELECT * FROM C02_HANB_NDO "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"
            ' Newest period first, so table row 0 is the latest settlement period.
            strSQL = strSQL & "ORDER BY SETL_YMD DESC"

            '販売年度マスタの読込み
            Select Case gcnnMain.ExecuteAdapter(strSQL, PO_ds, "")
                Case Com01Def.Com01Err.Ok
                    '成功
                Case Com01Def.Com01Err.Inv
                    '該当データなし
                    PO_ErrMsg = "販売年度マスタにデータがありません。"
                    Exit Function
                Case Else
                    '失敗
                    PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                    Exit Function
            End Select

            '終了
            FK01_GetHanbInfoAll = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                            New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Resolves the permission mask for a program and staff code into PO_KyokaKbn. Returns 0 when
    ''' the lookup itself worked, including when no permission results. As a side effect it sets or
    ''' clears gstrPgNm when PI_PgId is the current program.
    ''' </summary>
    Public Function FK01_GetKengen(ByVal PI_PgId As String, ByVal PI_TanCd As String, ByRef PO_KyokaKbn As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim rs As Com01Def.Com01Err
        Dim dsList As DataSet
        Dim dsKengen As DataSet
        dsList = Nothing
        dsKengen = Nothing

        FK01_GetKengen = -255

        Try

            PO_ErrMsg = ""

            '引数チェック
            PI_TanCd = Trim(PI_TanCd)
            ' Cleared first so every failure path leaves the caller with no permissions, not with
            ' a previous value.
            PO_KyokaKbn = 0

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            If PI_TanCd = "" Then
                PO_ErrMsg = "担当者コードが指定されていません。"
                Exit Function
            End If

            '該当のPG_IDがC12_PROGRAMに存在するか？（インストールされているか）調べる
            strSql = ""
            strSql = String.Concat(strSql, "SELECT ")
            strSql = String.Concat(strSql, " PG_NM, ")
            strSql = String.Concat(strSql, " SIYO_KBN ")
            strSql = String.Concat(strSql, "FROM")
            strSql = String.Concat(strSql, " C12_PROGRAM ")
            strSql = String.Concat(strSql, "WHERE")
            ' Only active programs (SIYO_KBN = 1) for the current company count as installed.
            strSql = String.Concat(strSql, " SIYO_KBN = 1 AND ")
            strSql = String.Concat(strSql, " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND ")
            strSql = String.Concat(strSql, " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            dsKengen = New DataSet
            rs = gcnnMain.ExecuteAdapter(strSql, dsKengen, "")
            If rs <> Com01Def.Com01Err.Ok And rs <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました。"
                Exit Function
            End If

            ' The program is not installed for this company. That is not an error: the mask stays
            ' 0 even for the administrator, and the current program's name is cleared.
            If rs = Com01Def.Com01Err.Inv Then
                PO_KyokaKbn = 0

                'もし、gstrPgIDと一致するなら、グローバル変数を空にする
                If gstrPgID = PI_PgId Then
                    gstrPgNm = ""
                End If

                FK01_GetKengen = 0
                Exit Function
            End If

            '一致するなら、プログラム名をグローバル変数に設定
            If gstrPgID = PI_PgId Then
                gstrPgNm = CType(dsKengen.Tables(0).Rows(0).Item("PG_NM"), String)
            End If

            ' The administrator gets the full mask without consulting M30_KENGEN. This holds only
            ' once the program check above has passed. The Finally block disposes dsKengen on this
            ' path.
            If PI_TanCd = GC_ADMIN_TAN_CD Then
                PO_KyokaKbn = GC_KENGEN_MASK_ALL
                FK01_GetKengen = 0
                Exit Function
            End If

            dsKengen.Dispose()
            dsKengen = Nothing

            strSql = ""
            strSql = String.Concat(strSql, "SELECT ")
            strSql = String.Concat(strSql, " M30.KYOKA_KBN ")
            strSql = String.Concat(strSql, "FROM")
            strSql = String.Concat(strSql, " M30_KENGEN AS M30 ")
            strSql = String.Concat(strSql, " INNER JOIN C12_PROGRAM AS C12 ON ")
            strSql = String.Concat(strSql, " C12.PG_ID = M30.PG_ID AND ")
            strSql = String.Concat(strSql, " C12.SIYO_KBN = 1 AND ")
            strSql = String.Concat(strSql, " C12.KAISYA_CD = M30.KAISYA_CD ")
            strSql = String.Concat(strSql, "WHERE")
            strSql = String.Concat(strSql, " M30.PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND ")
            ' A row with an empty TAN_CD is the program-wide default, and a row with the staff
            ' code is a personal override. The join again requires the program to be active.
            strSql = String.Concat(strSql, " (M30.TAN_CD = '' OR M30.TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "') AND ")
            strSql = String.Concat(strSql, " M30.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' The empty string sorts before any non-empty code, so descending order puts the
            ' personal row first. Example: rows ('' , 1) and (staff, 3) give 3. With only the
            ' default row, its value is used.
            strSql = String.Concat(strSql, "ORDER BY TAN_CD DESC")

            dsList = New DataSet
            rs = gcnnMain.ExecuteAdapter(strSql, dsList, "")
            If rs <> Com01Def.Com01Err.Ok And rs <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "担当者権限マスタの読み込みに失敗しました。"
                Exit Function
            End If

            ' With no matching row the mask stays 0.
            If dsList.Tables(0).Rows.Count <> 0 Then
                PO_KyokaKbn = CType(dsList.Tables(0).Rows(0).Item("KYOKA_KBN"), Integer)
            End If

            dsList.Dispose()
            dsList = Nothing

            FK01_GetKengen = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                           New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                            New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Each DataSet is disposed in its own guarded block, so an exception in one does not
            ' stop the other from being released.
            Try
                If Not dsKengen Is Nothing Then
                    dsKengen.Dispose()
                End If
            Catch ex As Exception

            End Try
            Try
                If Not dsList Is Nothing Then
                    dsList.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

End Module
