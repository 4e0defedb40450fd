''' <summary>
''' Starts the BtoB order import application as a single instance, initializes the common module,
''' and runs BtoBOrderImportForm until it closes. A named mutex built from the executable's path
''' stops a second copy from starting. Any startup error is shown in the Finally block, and the
''' mutex is released there only if this process acquired it. The module also holds state shared
''' with other modules: the processing counters, the hidden-field list, the import DataSet, the
''' order object and the error list.
''' </summary>
Module MDL_F90_Main

    ''' <summary>
    ''' Main copies this into gstrPgID before FK01_Initialize runs.
    ''' </summary>
    Public Const C_PG_ID As String = "F90"
    Public Const C_MSGBOX_TITLE As String = "BtoB受注インポート"

    'Mutex
    Private m_mutex As System.Threading.Mutex

    Public m_SyoriCnt As gtypSyoriCnt

    '処理中画面
    Public m_frmSyori As FRM_COM09_001 = Nothing

    'Spread非表示フィールドList
    Public m_SpdHideFldLst As New List(Of typSpdHideFld)

    ''' <summary>
    ''' Counts for one run: rows read, rows written, and cart rows deleted or cancelled. Initialize
    ''' zeroes all four.
    ''' </summary>
    Public Structure gtypSyoriCnt

        Dim ReadCnt As Integer
        Dim WriteCnt As Integer
        Dim CartLstDel As Integer
        Dim CartLstCancel As Integer

        Sub Initialize()
            ReadCnt = 0
            WriteCnt = 0
            CartLstDel = 0
            CartLstCancel = 0
        End Sub

    End Structure

    ''' <summary>
    ''' Most field names match the column aliases returned by GetCartList, so a row's values can be
    ''' copied by name.
    ''' </summary>
    Public Structure typSpdHideFld

        Dim SORYO_KIN As Decimal                '送料金額

        Dim SORYO_KAZEI_URICD As String         '送料課税_コード
        Dim SORYO_ZEIRIT As Integer             '送料税率

        Dim Tok_EIG_TNT_CD As String            '得意先マスタ.営業担当者コード
        Dim Tok_SEQSK_CD As String              '得意先マスタ.請求先コード
        Dim Tok_TOKSK_NM1 As String             '得意先マスタ.得意先名１
        Dim Tok_TOKSK_NM2 As String             '得意先マスタ.得意先名２
        Dim Tok_GENKAKE_FL As FKDef.genmGenKakeFl           '得意先マスタ.原価掛区分
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl          '税込区分
        Dim Tok_KNG_HSU_FL As FKDef.genmKngHsuFl        '得意先マスタ.金額端数処理区分
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl            '税積上方式

        Dim Tok_BUKA_CD As String

        Dim Tok_JIGYOU_CD As String


        Dim Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi         '商品マスタ.在庫要否区分
        Dim Hin_SOUKO_CD As String          '商品マスタ.倉庫コード
        Dim Hin_HIN_SYU_CD_JYU As String    '商品マスタ.商品種コード
        Dim KAZEI_URICD As String           '消費税売上コード
        Dim ZEIRIT As Integer                '消費税率

        Dim Hin_GENKA_HOU As FKDef.genmGenkaHou             '商品マスタ.原価方法
        Dim Hin_HGEN_TNK_NUKI As Decimal    '商品マスタ.標準原単価（抜）

        'M14_KAISYA
        Dim KAISYA_NM As String
        'M28_BUKA
        Dim BUSYO_NM As String
        'M29_TANTO
        Dim TANTO_NAME As String
        Dim POST_NO As String
        '22/09/22追加
        Dim ADR1 As String
        '22/09/22追加
        Dim ADR2 As String
        '22/09/22追加
        Dim TELNO As String

        ''' <summary>
        ''' SORYO_KIN and SORYO_KAZEI_URICD keep their structure defaults here.
        ''' </summary>
        Sub Initialize()

            Tok_EIG_TNT_CD = ""
            Tok_SEQSK_CD = ""
            Tok_TOKSK_NM1 = ""
            Tok_TOKSK_NM2 = ""
            Tok_GENKAKE_FL = FKDef.genmGenKakeFl.None
            ' The default here is SeiqSoto. When no customer row exists, the query's default is
            ' DenUti.
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Tok_KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Tok_BUKA_CD = ""
            Tok_JIGYOU_CD = ""
            Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            Hin_SOUKO_CD = ""
            Hin_HIN_SYU_CD_JYU = ""
            KAZEI_URICD = ""
            ZEIRIT = 0
            Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            Hin_HGEN_TNK_NUKI = 0
            KAISYA_NM = ""
            BUSYO_NM = ""
            TANTO_NAME = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
        End Sub

    End Structure

    ''' <summary>
    ''' GetCartList uses Torikomi both as the STATE filter and as the SYORI_FL value of every row.
    ''' </summary>
    Public Enum enmSyoriFl

        '2:取込、9:取消、10:削除
        Torikomi = 2
        Horyu = 3
        Cancel = 9
        Del = 10
    End Enum

    Public Enum enmStepNo

        ReadItiran = 0
        MakeLst = 1
        Insert = 2
        UpCart = 3


    End Enum

    ''' <summary>
    ''' The order is mutex, then FK01_Initialize, then the operation log, then the form, then
    ''' FK01_Finalize. If FK01_Initialize fails, the code exits without running the form or
    ''' FK01_Finalize, and Finally still reports strErrMsg.
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = "" 'エラーメッセージ
        Dim strMutexName As String
        Dim bHaveMutex As Boolean = False

        Try
            bHaveMutex = False

            ' Backslashes are removed because a mutex name cannot contain them, so the name stays
            ' unique per install folder.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A wait of 0 returns at once. False means another process holds the mutex.
            If (m_mutex.WaitOne(0, False) = False) Then

                bHaveMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()

            Else
                ' Set only here, so Finally releases only a mutex this process acquired.
                bHaveMutex = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '共通モジュールにグローバルなプログラムIDを設定
                gstrPgID = C_PG_ID

                '初期処理
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    'MessageBoxはFinalizeの後で
                    Exit Sub
                End If

                '操作ログ(起動)
                FK01_WriteOpeLog("起動", "")

                Dim frmMenu As New BtoBOrderImportForm

                ' If the form's DialogResult is already Abort after construction, the form is
                ' disposed instead of run.
                If frmMenu.DialogResult <> DialogResult.Abort Then

                    Application.Run(frmMenu)

                Else
                    frmMenu.Dispose()
                End If
                '終了処理
                FK01_Finalize()

            End If

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' GetMethod here is Main itself, so the message ends with Main's signature.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

        Finally
            ' This also shows messages that FK01_Initialize put into strErrMsg before the early
            ' Exit Sub.
            If strErrMsg <> "" Then 'エラー発生

                'エラー終了
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            'Mutexクラスがアプリケーションに保持されていれば解放する
            If bHaveMutex Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub


    'インポート処理で得意先コード指定出来るようとする為
    Public m_listSyori As New List(Of gtypValList)

    '受注インポートを保持
    Public ImportDataSet As DataSet = Nothing

    '受注Read_Start
    Public OrderClass As CLS_D06_Jyu
    Public g_Errmsg As New List(Of gtypErrMsg)

End Module
