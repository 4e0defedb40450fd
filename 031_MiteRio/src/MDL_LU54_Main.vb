Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 伝票リレー一覧（LU54）の起動モジュールと共通の定義
'**              FkHb_LU54.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、伝票リレー一覧画面（FRM_LU54_001）を表示する。
'*******************************************************************************
Module MDL_LU54_Main

    Private Const C_MSGBOX_TITLE As String = "伝票リレー一覧"
    ''' <summary>
    ''' This is stored in gstrPgID before FK01_Initialize runs.
    ''' </summary>
    Private Const C_PG_ID As String = "LU54"

    ''' <summary>画面の名前（処理名の接頭辞）</summary>
    Public Const C_FORM_NM As String = "FRM_LU54_001"
    ''' <summary>関数の戻り値の初期値（まだ結果が決まっていない）</summary>
    Public Const C_FUNCTION_UNDEFINE As Integer = -1

    ''' <summary>基準にする伝票の種類</summary>
    Public Enum TaisyoSyu
        Jyu = 0         '受注
        Uri = 1         '売上
        Htu = 2         '発注
        Sir = 3         '仕入
    End Enum

    ''' <summary>抽出条件（空の項目は条件にしない）</summary>
    Public Structure Joken
        ''' <summary>
        ''' This selects the branch of MakeKijunSql, and with it the tables and the number
        ''' comparison used.
        ''' </summary>
        Public Tyohyo As TaisyoSyu          '基準伝票
        Public DenNoFr As String            '伝票No（受注・発注は右詰め9桁）
        Public DenNoTo As String
        ''' <summary>
        ''' The yyyyMMdd format makes text comparison with DEN_YMD follow date order.
        ''' </summary>
        Public DenYmdFr As String           '伝票日付 yyyyMMdd
        Public DenYmdTo As String
        Public TokskCd As String            '得意先
        Public SirskCd As String            '仕入先
        Public HinCd As String              '商品
        Public DenJigyouCd As String        '伝票の事業所

        ''' <summary>
        ''' DenJigyouCd starts as the login office only when the initial office setting asks for it.
        ''' Otherwise it is left empty, which means no office filter.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TaisyoSyu.Jyu
            DenNoFr = "" : DenNoTo = ""
            DenYmdFr = "" : DenYmdTo = ""
            TokskCd = "" : SirskCd = "" : HinCd = ""
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                DenJigyouCd = gstrInpJigyou
            Else
                DenJigyouCd = ""
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' MakeKijunSql reads this on every call. It must not change between FncMakeKijunDenTbl and the
    ''' GetData_* calls, or the relay rows would no longer match TAISYO.
    ''' </summary>
    Public m_Joken As Joken
    ''' <summary>集計中の進捗画面</summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim bMutexWaiting As Boolean = False

        Try
            'アプリケーションの2重起動をチェック
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            ' This flag ensures ReleaseMutex runs only when this process owns the mutex.
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            ' On failure, Exit Try leaves strErrMsg to be shown in Finally.
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            Using frm As New FRM_LU54_001
                ' The form can set Abort during construction to skip running.
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            FK01_Finalize()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
