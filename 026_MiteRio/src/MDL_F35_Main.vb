' Starts the program as a single instance by taking a named mutex built from the executable's
' path, and refuses to start a second copy. It then runs shared initialization, writes a start
' entry to the operation log, and runs the recurring sales form until it closes, followed by
' finalization. The module's public fields hold objects that other code can share. Any error text
' is shown once in the Finally block, and the mutex is released only when this process holds it.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Reflection

Module MDL_F35_Main
    ' メッセージBOX用のタイトル配列
    Public Const C_MSGBOX_TITLE As String = "定期売上作成"
    Public Const ProgramId As String = "F35"          'プログラムID

    Private m_mutex As System.Threading.Mutex       ' アプリケーションの起動を制御するミューテックス 2005/03/31 追加

    ' D11_Uriクラスのメンバ変数
    Public m_clsUri As CLS_D11_Uri
    Public ContractData As CLS_D45_Kyk
    Public m_clsToksk As CLS_M32_Toksk
    Public m_Joken As ContractBilling.Joken = Nothing
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public ContractTable As Data.DataTable
    ''' <summary>
    ''' メインエントリーポイント
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim FundMode As Boolean
        Dim strMutex As String

        ' This becomes True only after WaitOne acquires the mutex, so Finally calls ReleaseMutex
        ' only when this thread owns it.
        Dim blnFlag As Boolean = False

        Try
            blnFlag = False

            ' 実行ファイルのパスに基づいた識別名を作成し、
            ' その識別名でミューテックスを生成します。 
            ' ここでは「\」を削除した名前をミューテックス識別名とします。
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' ミューテックスを生成します。生成されたミューテックスは起動中、GCによる破棄が行われません。
            ' 第１引数がTrueならば起動したスレッドにミューテックスの所有権が与えられます。
            ' 通常、Foorm.Load内でTrueは設定しません。
            m_mutex = New System.Threading.Mutex(False, strMutex)
            ' ミューテックスの所有権を要求します。
            ' タイムアウト値としてゼロを設定しているため、呼び出し元はブロックされず、
            ' すぐにミューテックスの状態が返されます。
            If m_mutex.WaitOne(0, False) = False Then
                ' 既に起動していると判断するケース
                blnFlag = False
                ' The mutex name has its backslashes removed, so a directory of C:\App and an
                ' assembly name of F35 give "C:AppF35.exe". A copy run from another folder
                ' therefore gets a different name and is not blocked.
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Finally still runs here, but blnFlag is False, so the mutex is not released.
                Exit Sub
            Else
                '起動していない状態の場合
                blnFlag = True
            End If

            'クリスタルレポート対策
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = ProgramId

            'F35は初期ログインする
            FundMode = True

            '初期処理
            If FK01_Initialize(FundMode, strMsg) <> 0 Then
                ' Leaving here skips the start log and the form, and Finally shows strMsg if it is
                ' not empty.
                Exit Sub
            End If

            'F35はログインした時点でログを書く

            FK01_WriteOpeLog("起動", "")

            'メイン処理
            Using frm As New RecurringSalesForm
                ' If DialogResult is already Abort once the form is constructed, Application.Run
                ' is skipped.
                If frm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            '終了処理
            Call FK01_Finalize()


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim _st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & _st.GetMethod().ToString()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnFlag Then
                ' ミューテックスを解放します。 
                ' 解放する事によりGCで破棄されます。
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
End Module
