Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : メインメニューの起動モジュール
'**              FkHb_Menu.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、メインメニュー（frmSysMenu）を表示する。
'**              メニューは自身のプログラムIDを持たない（gstrPgID は空のまま）。
'*******************************************************************************
Module MDL_Main

    '***************************************************************************
    '*              定数定義
    '***************************************************************************
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"

    '***************************************************************************
    '*              変数定義
    '***************************************************************************
    Public m_InpManNm As String = ""            'ログイン担当者名
    Public m_VerChkFileNm As String = ""        'バージョン確認ファイル名（基本フォルダの Ver*.txt）
    Public m_selfUserId As String = ""          'Self 接続のユーザID（接続先データベース名）
    Public m_exePath__InsKaisya As String = ""  '会社データ作成（FkHb_C01.exe）のフルパス
    Public m_SrcPc As String = ""               '自動更新のコピー元PC名
    Public m_SrcDir As String = ""              '自動更新のコピー元フォルダ

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim bMutexWaiting As Boolean = False

        Try
            'アプリケーションの2重起動をチェック
            Dim strAppName As String
            ' Removing backslashes from the exe's full path gives a mutex name tied to this
            ' install folder.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Application.Exit is called before any form has run; Exit Try then goes to
                ' Finally without releasing the mutex, since this process does not own it.
                Application.Exit()
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'クラスの初期処理（引数：会社コード 担当者コード 端末ID 端末名称）
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            'ステータスバーの表示内容
            m_InpManNm = FK02.gusrFK02_Tanto.TAN_NM
            m_VerChkFileNm = ReadVerChkFileNm()
            m_selfUserId = gcnnMain.DatabaseNm

            '端末管理（C01_TANMATU）にこの端末を稼動中として記録する
            If FncEntry_C01_TANMATU(strErrMsg) <> 0 Then Exit Try

            ' Blocks until the menu form closes; the terminal row is cleared only after that.
            Application.Run(New frmSysMenu)

            '端末管理のこの端末の行を戻す
            Call FncClear_C01_TANMATU(gstrTanmatu, "")

            ' Runs only after the menu closes without an exception.
            FK01_Finalize()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

    '''=========================================================================
    '''<summary>プログラム一覧（C12_PROGRAM）と担当者の権限を MDL_Menu_001.m_dsPg に読み込む</summary>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>0=正常終了、0以外=異常終了</returns>
    '''<remarks>
    ''' PG_ID を主キーにする（Rows.Find で引く）。権限は FK01_GetKengen と同じく M30_KENGEN から読み、
    ''' KYOKA_KBN はプログラム既定（TAN_CD ''、無ければ 0）、KYOKA_KBN_Login はログイン担当者の行
    ''' （無ければ -1 = KYOKA_KBN に従う）。
    '''</remarks>
    '''=========================================================================
    Public Function ReadC12_PROGRAM(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim ds As New DataSet
        Dim udtRet As Com01Def.Com01Err

        ReadC12_PROGRAM = -255

        Try
            PO_ErrMsg = ""

            strSql = "SELECT C12.PG_ID, C12.PG_NM, " &
                     " ISNULL(M30.KYOKA_KBN, 0) AS KYOKA_KBN, " &
                     " ISNULL(M30L.KYOKA_KBN, -1) AS KYOKA_KBN_Login " &
                     "FROM C12_PROGRAM AS C12 " &
                     " LEFT JOIN M30_KENGEN AS M30 ON M30.KAISYA_CD = C12.KAISYA_CD AND M30.PG_ID = C12.PG_ID AND M30.TAN_CD = '' " &
                     " LEFT JOIN M30_KENGEN AS M30L ON M30L.KAISYA_CD = C12.KAISYA_CD AND M30L.PG_ID = C12.PG_ID AND M30L.TAN_CD = @p1 " &
                     "WHERE C12.KAISYA_CD = @p0 AND C12.SIYO_KBN = 1"

            ' @p0 is the company and @p1 is the trimmed login staff code.
            udtRet = gcnnMain.ExecuteAdapter(strSql, ds, "", gstrKaiCd, Trim(gstrInpMan))
            ' Inv is accepted along with Ok, so a company with no programs in use is not treated
            ' as an error.
            If udtRet <> Com01Def.Com01Err.Ok And udtRet <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' Making PG_ID the primary key lets callers use Rows.Find; if a PG_ID appeared twice,
            ' setting the key would throw and end in Catch.
            ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns("PG_ID")}

            ' The previous set is disposed before it is replaced, so repeated calls keep only the
            ' latest read.
            If MDL_Menu_001.m_dsPg IsNot Nothing Then MDL_Menu_001.m_dsPg.Dispose()
            MDL_Menu_001.m_dsPg = ds

            ReadC12_PROGRAM = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    '''=========================================================================
    '''<summary>起動したプログラムが画面のハンドルを起動PGテーブルに書いたか調べる</summary>
    '''<returns>0=書いた、15=まだ（HWND=0 または行なし）、0未満=エラー</returns>
    '''<remarks>034 の frmSysMenu.ProgramLaunch.vb の ReadPgHandle（017 はモジュールから呼ぶ）</remarks>
    '''=========================================================================
    Public Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim strSql As String

        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""

            ' Trimmed before the empty check, so a code of spaces only counts as missing.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'Select文
            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Values go into the SQL text as literals, with each single quote doubled so it stays
            ' inside the literal.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ds = New DataSet
            intRtn = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")

            ' Negative codes are read errors; Inv (no row with a nonzero HWND) gives 15, and
            ' anything else gives 0.
            If intRtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If intRtn = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' Errors from Dispose are swallowed so they cannot replace the result or the
                ' message.
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    '''=========================================================================
    '''<summary>自動更新のコピー元（運用設定 PG_ID "Menu" の COPY_MOTO_PC / COPY_MOTO_DIR）を m_SrcPc / m_SrcDir に読む</summary>
    '''<returns>0=正常終了、0未満=エラー</returns>
    '''<remarks>frmAutoUpdate が会社コード "0001" で書くので、同じ会社コードで読む</remarks>
    '''=========================================================================
    Public Function ReadCopyMoto() As Integer

        ' gstrKaiCd is the global company code used by FK01_GetUnyoInfoOne, so it is switched to
        ' "0001" for these reads and restored in Finally, even on failure or on an exception,
        ' which is not caught here.
        Dim strKaiCdBkup As String = gstrKaiCd
        Dim strMsg As String = ""

        ReadCopyMoto = -255

        Try
            m_SrcPc = ""
            ' Both are cleared first, so a failed read leaves them empty or only partly filled;
            ' strMsg is not passed back.
            m_SrcDir = ""
            gstrKaiCd = "0001"
            If FK01_GetUnyoInfoOne("Menu", "", "COPY_MOTO_PC", m_SrcPc, strMsg) < 0 Then Exit Try
            If FK01_GetUnyoInfoOne("Menu", "", "COPY_MOTO_DIR", m_SrcDir, strMsg) < 0 Then Exit Try
            ReadCopyMoto = 0
        Finally
            gstrKaiCd = strKaiCdBkup
        End Try

    End Function

    '''=========================================================================
    '''<summary>ラベルの背景色を端末の設定ファイル（FkHanbai.ini の [MENU] TitleColor=R,G,B）から設定する</summary>
    '''<remarks>設定が無い・読めない時はデザインの色のまま</remarks>
    '''=========================================================================
    Public Sub SetTitleColor_FromIni(ByVal PI_Label As Label)

        Dim strColor As String = ""

        ' A nonzero result from the ini read means there is no setting, and the label keeps its
        ' colour.
        If Com05_IniGet(gstrMyIniFullPath, "MENU", "TitleColor", strColor) <> 0 Then Exit Sub
        Dim strRgb() As String = strColor.Split(","c)
        ' Exactly three parts are required, for example "0,128,255".
        If strRgb.Length <> 3 Then Exit Sub
        Try
            ' CInt throws on non-numeric text, and FromArgb throws on values outside 0 to 255;
            ' either error is caught and the colour stays unchanged.
            PI_Label.BackColor = Color.FromArgb(CInt(strRgb(0)), CInt(strRgb(1)), CInt(strRgb(2)))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>基本フォルダにあるバージョン確認ファイル（Ver*.txt）の名前。無ければ ""</summary>
    Private Function ReadVerChkFileNm() As String
        ' GetFiles returns full paths in the base folder gstrDirNm.
        Dim strFiles() As String = IO.Directory.GetFiles(gstrDirNm, "Ver*.txt")
        If strFiles.Length = 0 Then Return ""
        ' Sorted ordinally and the last entry is taken: with Ver1.txt and Ver2.txt the result is
        ' Ver2.txt. The comparison goes character by character, so Ver10.txt sorts before
        ' Ver9.txt.
        Array.Sort(strFiles, StringComparer.Ordinal)
        Return IO.Path.GetFileName(strFiles(strFiles.Length - 1))
    End Function

End Module
