' Starts the application: Main allows only one running copy per install path by taking a named
' mutex, initialises through FK01_Initialize, runs FRM_C82_001 as the main form and calls
' FK01_Finalize after it closes. The module also holds state shared between forms: g_DenBnr keeps
' one record per voucher category, g_nDenBnrIdx and g_nKmkLstIdx point at the row being edited,
' and g_bC82_OkClick reports whether the edit dialog closed by OK.
Option Strict On
Option Explicit On


Imports MiteRio.FK01


Module MDL_Main

    '***************************************************************************
    '*              定数定義
    '***************************************************************************
    Public Const C_MSGBOX_TITLE As String = "奉行仕訳科目設定"
    Public Const C_PG_ID As String = "C82"

    '***************************************************************************
    '*              型定義
    '***************************************************************************
    Public Enum genmTenkiKbn
        Denpyo = 1
        DayGrp = 2
        ToriskGrp = 3
        Gokei = 4
    End Enum
    Public Structure gtypDenBnrRec
        Public DEN_BNR_CD As String '伝票番号コード
        Public DEN_BNR_NM As String '伝票番号名称
        Public KmkLst As List(Of CLS_C82_Bugyo.gtypBugyoKmk) '科目レコードリスト
        Public EdtFlg As Boolean '編集フラグ True:編集あり False：編集なし
        ''' <summary>
        ''' Must be called before use, since it creates KmkLst. An index not listed leaves code and
        ''' name empty; DenBnrIdx.Sir, for example, yields code "1".
        ''' </summary>
        Sub Initialize(ByVal PI_DenBnrIdx As DenBnrIdx)
            Me.DEN_BNR_CD = ""
            Me.DEN_BNR_NM = ""
            Select Case PI_DenBnrIdx
                Case DenBnrIdx.Uri
                    Me.DEN_BNR_CD = "5"
                    Me.DEN_BNR_NM = "売上"
                Case DenBnrIdx.Sir
                    Me.DEN_BNR_CD = "1"
                    Me.DEN_BNR_NM = "仕入"
                Case DenBnrIdx.Nyk
                    Me.DEN_BNR_CD = "6"
                    Me.DEN_BNR_NM = "入金"
                Case DenBnrIdx.Sha
                    Me.DEN_BNR_CD = "3"
                    Me.DEN_BNR_NM = "支払"
                Case DenBnrIdx.Jdo
                    Me.DEN_BNR_CD = "9"
                    Me.DEN_BNR_NM = "自動"
            End Select
            Me.KmkLst = New List(Of CLS_C82_Bugyo.gtypBugyoKmk)
            Me.KmkLst.Clear()
            Me.EdtFlg = False
        End Sub
    End Structure

    '***************************************************************************
    '*              変数定義
    '***************************************************************************
    Public g_DenBnr(4) As gtypDenBnrRec '伝票番号別科目レコード
    Public g_bC82_OkClick As Boolean = False '画面を閉じたか
    ''' <summary>
    ''' Values 0 to 4 index g_DenBnr, whose upper bound of 4 gives exactly one slot per value.
    ''' </summary>
    Public Enum DenBnrIdx
        Uri = 0 '売上
        Sir = 1 '仕入
        Nyk = 2 '入金
        Sha = 3 '支払
        Jdo = 4 '自動
    End Enum
    Public g_nDenBnrIdx As DenBnrIdx '現在選択中の伝票番号コンボボックス配列INDEX
    Public g_nKmkLstIdx As Integer '現在選択中の科目データグリッド行INDEX
    Public g_nTenkiKbn As genmTenkiKbn '転記区分


    '***************************************************************************
    '*  機能     : ダブルスタート発生バグ対応（Mainモジュールでセマフォ処理）
    '*  説明     : 
    '*  備考     : 
    '***************************************************************************
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Main()

        Dim strErrMsg As String = ""

        Dim bMutexWaiting As Boolean = False

        Try
            'アプリケーションの2重起動をチェック
            bMutexWaiting = False
            Dim strAppName As String
            ' The directory and executable name are joined without a separator and every backslash
            ' is removed, since a backslash in a mutex name is read as a namespace prefix. The
            ' same install path always gives the same name, so copies in different folders get
            ' different mutexes.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            'ミューテックスの所有権を要求 タイムアウト値0
            If m_mutex.WaitOne(0, False) = False Then
                bMutexWaiting = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            Else
                ' Records ownership so that Finally calls ReleaseMutex only when this thread
                ' acquired the mutex, since releasing an unowned mutex throws.
                bMutexWaiting = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID

                'クラスの初期処理
                Dim nRet As Integer = FK01_Initialize(True, strErrMsg)
                ' On failure FK01_Finalize is skipped, and strErrMsg is shown in Finally if it was
                ' set.
                If nRet <> 0 Then Exit Try

                'フォームを生成 メニューから呼ばれます。
                Dim objFrm_C82_001 As FRM_C82_001
                objFrm_C82_001 = New FRM_C82_001()
                ' A form whose DialogResult is already Abort right after construction is disposed
                ' without ever being shown.
                If objFrm_C82_001.DialogResult = DialogResult.Abort Then
                    objFrm_C82_001.Dispose()
                Else
                    Application.Run(objFrm_C82_001)
                End If

                ' Reached only after Application.Run returns, that is, once the main form has
                ' closed.
                FK01_Finalize()

                Exit Try
            End If

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            'エラーメッセージを表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'ミューテックスを解放
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
