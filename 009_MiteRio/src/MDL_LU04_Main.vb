' Entry module for the 契約明細表 report program. It holds the report's constants (titles, sheet names,
' page-row layout), module-wide state shared with the forms, and a structure for one operation
' setting. Main enforces a single running instance with a named mutex, then initializes the FK01
' library and logs startup, then runs ContractReportForm. The Finally block then shows any
' collected error text, calls FK01_Finalize and releases the mutex if this process acquired it.
Option Strict Off
Option Explicit On

Module MDL_LU04_Main

    '---------------------------------------------------------------------------
    ' プロジェクト名　：　LU
    ' モジュール名　　：　MDL_LU04_Main
    ' 機能　　　　　　：　メイン処理
    '
    '---------------------------------------------------------------------------

    '************************************************************************
    '   定数定義
    '************************************************************************
    Public Const C_MSGBOX_TITLE As String = "契約明細表"                         'メッセージボックスタイトル

    '帳票ID
    Public Const C_PG_ID As String = "LU04"                                      'プログラムID

    '条件指定
    Public Const C_DEFAULT_JOKEN_KYK_1 As String = "契約明細表"                  '契約明細表
    Public Const C_DEFAULT_JOKEN_MAE_1 As String = "前受請求明細表"              '前受請求明細表
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "契約合計表"                  '契約合計表

    'EXCELシート名
    Public Const C_XLS_SHEET_NM_KYK_1 As String = "契約明細表"
    Public Const C_XLS_SHEET_NM_MAE_1 As String = "前受請求明細表"
    Public Const C_XLS_SHEET_NM_GOKEI As String = "契約合計表"

    Public Const C_USER_JOKEN_MAX As Integer = 20

    'VBR作成帳票用定数
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Two start-row and rows-per-page pairs: both begin at row 8, one breaks pages every 49 rows
    ''' and the other every 45.
    ''' </summary>
    Public Const MC_DSN_HYO_START_ROW As Integer = 8
    Public Const MC_DSN_HYO_PAGEROW As Integer = 49
    Public Const MC_DSN_GOU_START_ROW As Integer = 8
    Public Const MC_DSN_GOU_PAGEROW As Integer = 45


    '************************************************************************
    '   公開変数定義
    '************************************************************************
    Private m_mutex As Threading.Mutex
    ''' <summary>
    ''' Module-level fields shared by every form in the program; m_frmSyori starts as Nothing until
    ''' a caller assigns it.
    ''' </summary>
    Public m_Joken As ReportConditionModule.Joken                     '入力値(最終確定形)
    Public m_defaultJoken As New List(Of String)            'デフォルト条件
    Public m_DefaultJokenCount As Integer     'デフォルト条件数
    Public m_ExcelTemplateNm As String             'Excelテンプレート名
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>選択した出力条件</summary>
    Public Structure typKinouInfo
        Public PGID As String          'PGID
        Public TAN_CD As String        '担当者コード
        Public UNYO_KEY As String      '運用キー
        Public KEY_NM As String        '表示名 
        Public CAPTION As String       'キャプション
        Public UNYO_VAL As String      '運用値
        Public HENKO_OK As Boolean     '変更可能フラグ
        Public HYOJI_OK As Boolean     '一覧表示フラグ
        Public UNYO_VAL_New As String  '更新後の値
        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String

        '-------------------------------------------------
        ' 機能：アイテムセット
        '-------------------------------------------------
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer, Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", Optional ByVal PI_Bikou3 As String = "")
            Me.TAN_CD = PI_TanCd
            Me.PGID = PI_PGID
            Me.KEY_NM = PI_KeyNm
            Me.UNYO_KEY = PI_Key
            Me.UNYO_VAL = PI_Val
            Me.UNYO_VAL_New = PI_Val
            ' Only the exact value 1 maps to True; 0, 2 or -1 all give False.
            If PI_HenkoOk = 1 Then
                Me.HENKO_OK = True
            Else
                Me.HENKO_OK = False
            End If
            If PI_HyojiOk = 1 Then
                Me.HYOJI_OK = True
            Else
                Me.HYOJI_OK = False
            End If
            Me.BIKOU_1 = PI_Bikou1
            Me.BIKOU_2 = PI_Bikou2
            Me.BIKOU_3 = PI_Bikou3
        End Sub

        '-------------------------------------------------
        ' 機能：アイテムコピー
        '-------------------------------------------------
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)
            ' Passed ByRef but only read here; the source structure is not modified.
            Me.TAN_CD = PI_Unyo.TAN_CD
            Me.PGID = PI_Unyo.PGID
            Me.KEY_NM = PI_Unyo.KEY_NM
            Me.UNYO_KEY = PI_Unyo.UNYO_KEY
            Me.UNYO_VAL = PI_Unyo.UNYO_VAL
            Me.UNYO_VAL_New = PI_Unyo.UNYO_VAL
            Me.HENKO_OK = PI_Unyo.HENKO_OK
            Me.HYOJI_OK = PI_Unyo.HYOJI_OK
            Me.BIKOU_1 = PI_Unyo.BIKOU_1
            Me.BIKOU_2 = PI_Unyo.BIKOU_2
            Me.BIKOU_3 = PI_Unyo.BIKOU_3
        End Sub
    End Structure


    '------------------------------------------------------------------------------------------------
    ' 機能 : メイン関数
    '------------------------------------------------------------------------------------------------
    <STAThread>
    Sub Main()
        Dim strErrMsg As String = ""
        Dim strMutexNm As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False

            'Mutex名の設定
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            '多重起動のチェック
            m_mutex = New Threading.Mutex(False, strMutexNm)
            ' A zero timeout makes WaitOne return at once; False means another process already
            ' owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Sub inside Try still runs Finally, so FK01_Finalize is called here too,
                ' while blnMutex stays False and no release is attempted.
                Exit Sub
            Else
                blnMutex = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            ' Set before the FK01 calls below so the program ID is already in place when they run.
            gstrPgID = C_PG_ID

            '処理メイン
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If
            FK01.FK01_WriteOpeLog("起動", "")

            Using frmMen As New ContractReportForm()
                ' The form can mark itself Abort during construction; Exit Try then skips
                ' Application.Run, Using still disposes the form and Finally still runs.
                If frmMen.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
                Application.Run(frmMen)
            End Using

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a StackTrace built here is Main itself, so the text names Main rather
            ' than the method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every exit path, normal, early or after an exception.
            FK01_Finalize()
            ' ReleaseMutex is called only when this thread acquired ownership, which the WaitOne
            ' branch records in blnMutex.
            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
