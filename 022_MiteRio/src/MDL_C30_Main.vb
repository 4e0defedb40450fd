Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : データ削除（C30）の起動モジュールと実行処理
'**              FkHb_C30.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、FRM_C30_001（削除基準日と削除する伝票の指定）を表示する。
'**              C30_DelData が請求先・支払先残高の繰越（MDL_C30_001）と伝票ごとの削除
'**              （MDL_C30_003）を一つのトランザクションで行う。
'*******************************************************************************
Module MDL_C30_Main

    '***************************************************************************
    '*              定数定義
    '***************************************************************************
    Public Const C_MSGBOX_TITLE As String = "データ削除"
    ''' <summary>
    ''' Main copies this into gstrPgID, which the form's Load passes to FK01_UpdateActivePG.
    ''' </summary>
    Public Const C_PG_ID As String = "C30"

    ''' <summary>MDL_C30_001/003 の各処理の正常終了</summary>
    Public Const CFr_Err_OK As Integer = 0

    ''' <summary>
    ''' 削除する伝票の種類（DelDenpyo の引数）を実行する順に並べたもの。
    ''' 受注・発注・契約の抽出は売上・仕入を見るので先に、売上は契約の抽出結果（削除ワークの 'H'）を
    ''' 読むので契約の直後に行う。
    ''' </summary>
    Public ReadOnly C_DEL_DENPYO() As String = {"見積", "受注", "発注", "入出庫", "生産", "契約", "売上", "入金", "仕入", "支払"}

    '***************************************************************************
    '*              変数定義
    '***************************************************************************
    ''' <summary>削除基準日（yyyyMMdd）。この日までの締済みデータを繰り越して削除する</summary>
    Public m_DelSetlYmd As String = ""

    ''' <summary>
    ''' Held for the whole run to keep a second instance of the same exe from starting.
    ''' </summary>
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
            ' Mutex names treat a backslash as a namespace separator, so they are stripped from
            ' the name. Copies of the exe in different folders get different names and can run
            ' side by side.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' WaitOne(0) tests ownership without waiting; False means another process already
            ' holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Try reaches Finally with bMutexWaiting still False, so ReleaseMutex is not
                ' called on a mutex this process does not own, which would throw.
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            Dim objFrm As New FRM_C30_001()
            ' If the new form's DialogResult is Abort, it is disposed instead of run.
            If objFrm.DialogResult = DialogResult.Abort Then
                objFrm.Dispose()
            Else
                Application.Run(objFrm)
            End If

            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message ends with Main's
            ' signature.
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

    '''=========================================================================
    '''<summary>m_DelSetlYmd までのデータを削除する（一つのトランザクション）</summary>
    '''<param name="PI_DelDenpyo">削除する伝票の種類（C_DEL_DENPYO のうち）</param>
    '''<param name="PI_frmProgress">処理中表示（工程: 請求先残高, 支払先残高, 伝票削除。Nothing 可）</param>
    '''<param name="PO_ErrMsg">(OUTPUT)異常終了時のメッセージ</param>
    '''<returns>0=正常終了、-255=異常終了（ロールバック済み）</returns>
    '''=========================================================================
    Public Function C30_DelData(ByVal PI_DelDenpyo As List(Of String), ByVal PI_frmProgress As FRM_COM09_001, ByRef PO_ErrMsg As String) As Integer

        Dim intTimeout As Integer = Com01Def.C_sqlTimeout   'DelDenpyo が延ばす SQL タイムアウトを戻すため
        Dim blnTran As Boolean = False

        ' Preset to failure, so every Exit Function and the Catch return -255. Only the line after
        ' a successful Commit sets 0.
        C30_DelData = -255

        Try
            PO_ErrMsg = ""

            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Marks an open transaction, so Finally rolls back on any early exit or exception.
            blnTran = True

            '請求先残高の繰越
            If PI_frmProgress IsNot Nothing Then PI_frmProgress.ShowProgress(0, 0, 3)
            ' PO_ErrMsg is passed through each step so the failing step's message reaches the
            ' caller unchanged.
            If SetSeqskZan(PO_ErrMsg) <> CFr_Err_OK Then Exit Function

            '支払先残高の繰越
            If PI_frmProgress IsNot Nothing Then PI_frmProgress.ShowProgress(1, 1, 3)
            If SetSihskZan(PO_ErrMsg) <> CFr_Err_OK Then Exit Function

            '伝票の削除
            If PI_frmProgress IsNot Nothing Then PI_frmProgress.ShowProgress(2, 2, 3)
            ' Looping over C_DEL_DENPYO rather than PI_DelDenpyo fixes the dependency order
            ' whatever the screen order. For example, 受注 runs before 売上 even though the screen
            ' lists 売上 first. Names not in C_DEL_DENPYO are ignored, and duplicates in the list
            ' run only once.
            For Each strDenpyo As String In C_DEL_DENPYO
                If Not PI_DelDenpyo.Contains(strDenpyo) Then Continue For
                If DelDenpyo(strDenpyo, PO_ErrMsg) <> CFr_Err_OK Then Exit Function
            Next

            ' If Commit fails, blnTran stays True, so Finally still issues RollBack.
            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "コミットに失敗しました。"
                Exit Function
            End If
            ' Cleared only after a committed transaction, so Finally does not roll back.
            blnTran = False
            If PI_frmProgress IsNot Nothing Then PI_frmProgress.ShowProgress(2, 3, 3)

            C30_DelData = 0

        Catch ex As Exception
            ' Frame 0 here is C30_DelData, so the message names this module and this function
            ' rather than where the exception arose.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If blnTran Then gcnnMain.RollBack()
            ' Restores the timeout on every exit path, success, failure or exception, so a longer
            ' value set during the deletions does not carry over to later SQL.
            Com01Def.C_sqlTimeout = intTimeout
        End Try

    End Function

End Module
