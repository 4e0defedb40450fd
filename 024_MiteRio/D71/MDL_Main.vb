Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 入金入力－売上伝票指定（FRM_D71_002）の起動モジュールと、この画面が読み書きする
'**              入金入力（D71）の値（g_UriDenSelect：請求先・条件・選んだ売上伝票、g_TukaLst：通貨）
'**              FkHb_D71_002.exe 会社コード 担当者コード 端末ID 端末名称 請求先コード [入金データNo]
'**              で起動し、請求先の売上伝票・前受請求の契約を選ばせ、選んだ伝票を表示する。
'**              （入金入力の画面そのものは無い。入金データNo はその入金で消込済みの伝票も出すため）
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' Prepares the billing customer, the currency list and empty selection conditions, shows the slip
''' selection dialog, then reports what it left in g_UriDenSelect.
''' </summary>
Module MDL_Main

    Private Const C_MSGBOX_TITLE As String = "入金入力－売上伝票指定"
    Private Const C_PG_ID As String = "D71"

    ''' <summary>選んだ売上伝票（契約）1 件</summary>
    Public Structure typUriDen
        Dim DATA_NO As Integer      'データNo
        Dim CNTER As Integer        'カウンタ
    End Structure

    ''' <summary>売上伝票指定の条件と結果</summary>
    Public Structure typUriDenSelect
        Dim Seqsk As CLS_M32_Toksk.gtypToksk   '請求先
        Dim SimeYmd_Fr As String                '請求締日（自）yyyyMMdd（末日は 99）
        Dim SimeYmd_To As String                '請求締日（至）
        Dim UriYmd_Fr As String                 '売上日（自）
        Dim UriYmd_To As String                 '売上日（至）
        Dim UriTanCd As String                  '売上担当者
        Dim TUKA_CD As String                   '通貨
        Dim SelLst As List(Of typUriDen)        '選んだ伝票
        Dim IsOkClick As Boolean                'OK で閉じたか
        Dim UriGokei_Yen As Decimal             '選んだ伝票の合計（円）
        Dim UriGokei_Gaika As Decimal           '同（外貨）
        Dim UriGokei_Mae As Decimal             '同（前受請求の契約）
    End Structure

    ''' <summary>
    ''' Filled by Main before the dialog opens, changed by the dialog, and read again by Main after
    ''' it closes; it is the only channel between them.
    ''' </summary>
    Public g_UriDenSelect As typUriDenSelect
    ''' <summary>
    ''' Kept in currency-code order; it is cleared and refilled on every start.
    ''' </summary>
    Public g_TukaLst As New List(Of MDL_FK25.gtypFK25Tuka)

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
            strAppName = Replace(Global.My.Application.Info.DirectoryPath & Global.My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            ' Index 1 must hold a non-blank billing customer code; index 2 may hold the deposit
            ' data No.
            If gstrAddParam Is Nothing OrElse gstrAddParam.Length < 2 OrElse gstrAddParam(1).Trim = "" Then
                strErrMsg = "請求先コードを指定して起動して下さい。"
                Exit Try
            End If
            Dim intNykDataNo As Integer = 0
            ' A missing or non-numeric value leaves 0, so "abc" gives 0.
            If gstrAddParam.Length > 2 AndAlso IsNumeric(gstrAddParam(2)) Then intNykDataNo = CInt(gstrAddParam(2))

            '請求先
            Dim clsToksk As New CLS_M32_Toksk(gcnnMain)
            ' 0 means the customer was found and 15 that it was not; any other code exits with
            ' strErrMsg as the call left it.
            Select Case clsToksk.GetOneToksk(gstrAddParam(1).Trim, strErrMsg, MstDef.defFindSiyoKbn.All)
                Case 0
                Case 15
                    strErrMsg = "請求先が得意先マスタにありません。（" & gstrAddParam(1).Trim & "）"
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '通貨（通貨マスタの順。請求先の伝票は円から表示する）
            Dim ds As New DataSet
            ' @p0 is bound to gstrKaiCd, so only this company's currencies are read; Inv means no
            ' rows.
            Select Case gcnnMain.ExecuteAdapter("SELECT TUKA_CD, KIN_KETA FROM M65_TUKA WHERE KAISYA_CD = @p0 ORDER BY TUKA_CD", ds, "", gstrKaiCd)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    strErrMsg = "通貨マスタにデータが登録されていません。"
                    Exit Try
                Case Else
                    strErrMsg = "通貨マスタの読み込みに失敗しました。"
                    Exit Try
            End Select
            g_TukaLst.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim tuka As New MDL_FK25.gtypFK25Tuka
                tuka.TUKA_CD = CStr(dr("TUKA_CD")).Trim
                tuka.KIN_KETA = CInt(dr("KIN_KETA"))
                g_TukaLst.Add(tuka)
            Next

            With g_UriDenSelect
                ' Takes the customer record that GetOneToksk just loaded.
                .Seqsk = clsToksk.myData
                .SimeYmd_Fr = ""
                .SimeYmd_To = ""
                .UriYmd_Fr = ""
                .UriYmd_To = ""
                .UriTanCd = ""
                ' JPY is preferred when it exists, otherwise the first code in order; with only
                ' USD and EUR this gives EUR. The list cannot be empty here because Inv already
                ' exited.
                .TUKA_CD = If(g_TukaLst.Exists(Function(t) t.TUKA_CD = "JPY"), "JPY", g_TukaLst(0).TUKA_CD)
                ' A new list each run, so nothing selected earlier carries over.
                .SelLst = New List(Of typUriDen)
                ' Stays False unless the dialog closes with OK, so a cancelled dialog shows no
                ' result.
                .IsOkClick = False
            End With

            Using frm As New FRM_D71_002(intNykDataNo)
                ' A form that set Abort in its constructor is disposed without ShowDialog.
                If frm.DialogResult <> DialogResult.Abort Then frm.ShowDialog()
            End Using

            '選んだ売上伝票を表示する
            If g_UriDenSelect.IsOkClick Then
                ' The count comes from SelLst, while the yen total is whatever the dialog stored
                ' in UriGokei_Yen.
                Dim sb As New System.Text.StringBuilder("選んだ売上伝票 " & g_UriDenSelect.SelLst.Count & " 件　売上合計 " & Format(g_UriDenSelect.UriGokei_Yen, "#,##0") & " 円")
                For Each sel As typUriDen In g_UriDenSelect.SelLst
                    sb.AppendLine()
                    sb.Append("データNo " & sel.DATA_NO & "（カウンタ " & sel.CNTER & "）")
                Next
                MessageBox.Show(sb.ToString, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Reached only when no earlier step exited or threw.
            FK01_Finalize()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Released only when this process acquired the mutex at start.
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
End Namespace
