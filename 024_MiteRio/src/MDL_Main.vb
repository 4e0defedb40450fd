Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 契約入力（D45）の起動モジュールと画面間で共有する変数
'**              FkHb_D45.exe 会社コード 担当者コード 端末ID 端末名称 [呼出元ハンドル 即時修正 契約データNo]
'**              で起動し、契約入力画面（FRM_D45_001）を表示する。
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' Starts the contract entry program and holds the state its dialogs share. Main allows one running
''' copy through a named mutex, sets the program ID and runs FK01_Initialize. It then runs
''' FRM_D45_001 as the main form, unless the form already set Abort while it was being built, and
''' calls FK01_Finalize afterwards. g_Settei holds the slip settings that FRM_D45_011 edits, and
''' g_CopySetting holds the source customer and the new customer exchanged with FRM_D45_004.
''' </summary>
Module MDL_Main

    Private Const C_MSGBOX_TITLE As String = "契約入力"
    Private Const C_PG_ID As String = "D45"

    '***************************************************************************
    '*              型定義
    '***************************************************************************
    ''' <summary>伝票設定（FRM_D45_011）の表示項目・機能項目とフォントサイズ</summary>
    Public Structure typSettei
        Public Hyoji_ItemName As List(Of String)        '表示項目（運用設定のキー）
        Public Hyoji_ItemValue As List(Of Boolean)      '表示する
        Public Kinou_ItemName As List(Of String)        '機能項目（運用設定のキー）
        Public Kinou_ItemValue As List(Of Boolean)      '機能を使う
        Public FromFontSize As Single                   '画面のフォントサイズ

        ''' <summary>
        ''' Every item starts ticked and the font at 9 points. Each value list gets one entry per
        ''' name (ten display entries and one function entry), which FRM_D45_011 relies on when it
        ''' pairs names and values by index.
        ''' </summary>
        Public Sub Initialize()
            ' 表示項目の並びは FRM_D45_001.ChangeFromSettei_Hyoji の Case 0～9 と同じ
            Hyoji_ItemName = New List(Of String)(New String() {"見出し.印", "見出し.納入先", "見出し.TEL/FAX", "見出し.住所",
                                                               "見出し.部署", "見出し.地区", "見出し.工事名", "見出し.特積伝票区分",
                                                               "見出し.摘要", "明細.メモ"})
            Hyoji_ItemValue = New List(Of Boolean)
            For ii As Integer = 0 To Hyoji_ItemName.Count - 1
                Hyoji_ItemValue.Add(True)
            Next
            ' 機能項目 0：登録した契約Noを知らせる（bgwKousin_DoWork）
            Kinou_ItemName = New List(Of String)(New String() {"機能.登録時契約No表示"})
            Kinou_ItemValue = New List(Of Boolean)(New Boolean() {True})
            FromFontSize = 9.0!
        End Sub
    End Structure

    ''' <summary>複写（FRM_D45_004）の複写元と新しい得意先</summary>
    Public Structure typCopySetting
        Public Old_DATA_NO As Integer                   '複写元の契約データNo
        Public Old_TOKSK_CD As String                   '複写元の得意先コード
        Public Old_TOKSK_NM1 As String                  '複写元の得意先名称1
        Public Old_TOKSK_NM2 As String                  '複写元の得意先名称2
        Public Old_TAX_PROC_FL As FKDef.genmTaxProcFl   '複写元の消費税処理方式
        Public KYK_URI_TYPE_FL As FKDef.genmKykUriTypeFl '契約売上種類
        Public New_TOKSK_CD As String                   '新しい得意先コード
        Public New_TAX_PROC_FL As FKDef.genmTaxProcFl   '新しい得意先の消費税処理方式
    End Structure

    '***************************************************************************
    '*              変数定義
    '***************************************************************************
    Public g_Settei As typSettei                        '伝票設定
    Public g_CopySetting As typCopySetting              '複写の設定
    Public g_sMemo As String = ""                       'メモ（FRM_D45_002 との受渡し）

    ''' <summary>
    ''' Held in a module field so it stays referenced until ReleaseMutex runs in Main's Finally.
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
            ' The name is the exe's directory path and file name with every backslash removed, so
            ' copies started from the same folder share one mutex, while a copy in another folder
            ' gets a different name.
            strAppName = Replace(Global.My.Application.Info.DirectoryPath & Global.My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' A zero timeout tests the mutex without waiting, and False means another process
            ' already owns it.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            ' Set only after WaitOne has succeeded, so the Finally releases the mutex only when
            ' this process holds it.
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            Dim objFrm As New FRM_D45_001()
            ' A form that set DialogResult to Abort while being built is disposed without ever
            ' running a message loop.
            If objFrm.DialogResult = DialogResult.Abort Then
                objFrm.Dispose()
            Else
                Application.Run(objFrm)
            End If

            ' Reached after the main form closes or straight after the Abort dispose. A failed
            ' FK01_Initialize or an exception skips it.
            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 is Main, so the message ends with Main's own signature.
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

End Module
End Namespace
