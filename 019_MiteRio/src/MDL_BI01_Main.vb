' Starts the BI data export either as an interactive form or as a batch run chosen by the command
' line, and holds module-wide state such as m_ds, m_joken and m_IsBatch. Main claims a named mutex
' so only one copy runs, then calls FK01_Initialize, dispatches on the argument count, and calls
' FK01_Finalize. Error text collected along the way is shown in one message box at the end. The
' mutex is released only if it was acquired.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Module MDL_BI01_Main

#Region "定数宣言"

    Public Const C_MSGBOX_TITLE As String = "BIデータエクスポート"    ' MessageBoxのタイトル
    Public Const C_PG_ID As String = "BI01"   'プログラムID

    ''' <summary>
    ''' These match the row and column limits of an .xlsx worksheet.
    ''' </summary>
    Public Const C_XLS_MAX_ROW As Integer = 1048576
    Public Const C_XLS_MAX_COL As Integer = 16384


#End Region

#Region "メンバー変数"

    '二重起動チェック用mutex
    Private m_mutex As System.Threading.Mutex

    Public m_jokenNo As Integer      '条件設定番号
    Public m_joken As MDL_BI01_001.Joken

    Public m_frmSyori_chkUri As FRM_COM09_001 = Nothing     'チェックリスト出力 進捗画面
    Public m_frmSyori_chkKai As FRM_COM09_001 = Nothing     'チェックリスト出力 進捗画面
    Public m_frmSyori_chkZai As FRM_COM09_001 = Nothing     'チェックリスト出力 進捗画面

    Public m_clsUri As CLS_D11_Uri
    Public m_clsKaisyu As CLS_M23_Kaisyu

    ''' <summary>
    ''' The inventory checklist routines loop over every table in this DataSet and rewrite its rows
    ''' in place.
    ''' </summary>
    Public m_ds As DataSet = Nothing  'チェックリスト出力用データセット

    ''' <summary>
    ''' Main sets this to False for the form run and True for the batch run.
    ''' </summary>
    Public m_IsBatch As Boolean = False

#End Region

#Region "構造体"

    Public Structure typKinouInfo

        Dim PGID As String
        Dim TAN_CD As String
        Dim UNYO_KEY As String
        Dim KEY_NM As String
        Dim CAPTION As String
        Dim UNYO_VAL As String
        Dim HENKO_OK As Boolean
        Dim HYOJI_OK As Boolean
        Dim UNYO_VAL_New As String

        Dim BIKOU_1 As String
        Dim BIKOU_2 As String
        Dim BIKOU_3 As String

        ''' <summary>
        ''' The integer flags map 1 to True and any other value to False. UNYO_VAL_New starts as a
        ''' copy of UNYO_VAL.
        ''' </summary>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer, Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", Optional ByVal PI_Bikou3 As String = "")

            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            UNYO_VAL_New = PI_Val
            If PI_HenkoOk = 1 Then HENKO_OK = True Else HENKO_OK = False
            If PI_HyojiOk = 1 Then HYOJI_OK = True Else HYOJI_OK = False
            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3

        End Sub

        Public Sub CopyItem(ByRef PI_Unyo As gtypUnyoInfo)

            TAN_CD = PI_Unyo.TAN_CD
            PGID = PI_Unyo.PGID
            KEY_NM = PI_Unyo.KEY_NM
            UNYO_KEY = PI_Unyo.UNYO_KEY
            UNYO_VAL = PI_Unyo.UNYO_VAL
            UNYO_VAL_New = PI_Unyo.UNYO_VAL
            HENKO_OK = PI_Unyo.HENKO_OK
            HYOJI_OK = PI_Unyo.HYOJI_OK
            BIKOU_1 = PI_Unyo.BIKOU_1
            BIKOU_2 = PI_Unyo.BIKOU_2
            BIKOU_3 = PI_Unyo.BIKOU_3

        End Sub

    End Structure

#End Region

#Region "メイン関数"

    Public Sub Main()

        Dim iRtn As Integer     '関数戻り値
        Dim strErrMsg As String = ""
        Dim strMutextname As String
        Dim bMutexflg As Boolean = False

        Try
            bMutexflg = False
            ' Backslashes are stripped because a mutex name may not contain them outside a Global
            ' or Local prefix. The name still includes the install folder, so copies in different
            ' folders do not block each other.
            strMutextname = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutextname)
            '実行しているsample.exeを通してただひとつのインスタンスになっているかどうかを確認する
            If m_mutex.WaitOne(0, False) = False Then

                '既に起動していると判断する
                bMutexflg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'アプリケーションの終了
                Application.Exit()

                Exit Sub
            End If

            ' Set only after ownership, because ReleaseMutex throws on a mutex this thread does
            ' not own.
            bMutexflg = True
            'VisualStyle実行
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '初期処理
            iRtn = FK01_Initialize(True, strErrMsg)

            ' An early exit still passes through Finally, which shows any message from
            ' FK01_Initialize and releases the mutex.
            If iRtn <> 0 Then
                Exit Sub
            End If

            ' Element 0 is the program path, so 5 elements mean four arguments and open the form.
            ' With 16 elements and element 5 equal to batch, elements 6 to 14 go to BatchStart as
            ' text and element 15 as an integer. Any other count runs neither.
            If Environment.GetCommandLineArgs.Length = 5 Then


                m_IsBatch = False


                Using frmMain As New FRM_BI01_001
                    ' The form runs only if its DialogResult is not already Abort after
                    ' construction.
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using

            ElseIf Environment.GetCommandLineArgs.Length = 16 AndAlso (Environment.GetCommandLineArgs.GetValue(5).ToString = "batch" Or Environment.GetCommandLineArgs.GetValue(5).ToString = "BATCH") Then

                m_IsBatch = True

                Call BatchStart(Environment.GetCommandLineArgs.GetValue(6).ToString, Environment.GetCommandLineArgs.GetValue(7).ToString, Environment.GetCommandLineArgs.GetValue(8).ToString _
                                                          , Environment.GetCommandLineArgs.GetValue(9).ToString, Environment.GetCommandLineArgs.GetValue(10).ToString, Environment.GetCommandLineArgs.GetValue(11).ToString _
                                                          , Environment.GetCommandLineArgs.GetValue(12).ToString, Environment.GetCommandLineArgs.GetValue(13).ToString, Environment.GetCommandLineArgs.GetValue(14).ToString _
                                                          , CInt(Environment.GetCommandLineArgs.GetValue(15)), strErrMsg)

            End If

            '終了処理
            Call FK01_Finalize()

        Catch ex As System.Exception

            ' Here frame 0 is Main, so the message ends with Main's signature, and FK01_Finalize
            ' is skipped on this path.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ToString()

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bMutexflg Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

#End Region

End Module
