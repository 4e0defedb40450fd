' Command-line entry point that reads up to five positional arguments (company code, terminal
' name, processing flag, file path, account name), loads the accounting-link settings for that
' company, opens the accounting database through FK15, and then acts on the flag. Flag 0 writes
' the sub-account names of the named account to the file, one per line, and flag 1 writes a single
' folder path to it; any other value does nothing after opening. Settings are read from C15_UNYO
' rows into module fields, which Main copies onto FK15 before opening. Each helper returns 0 on
' success, -255 on failure or 15 for an account with no sub-accounts, and fills a ByRef message.
' Main stops at the first negative result, and its Finally block logs any remaining message and
' closes the database, so early exits still do both.
Imports System.Text
Imports System.IO

Namespace MiteRio
Module MDL_X01_Main

    Public Const C_PG_ID As String = "X01"
    Public Const C_MSGBOX_TITLE As String = "For弥生SDK"

    Private m_com01 As New Com01

    ''' <summary>
    ''' Each Exit Sub inside the Try still runs the Finally block, so strErrMsg set just before an
    ''' exit is always logged and the database close is always attempted.
    ''' </summary>
    Public Sub Main(ByVal CmdArgs() As String)

        Dim iRet As Integer

        Dim iIdx As Integer

        Dim strErrMsg As String = ""

        Try
            '----------------------------------------------------------------------
            '起動引数の取得と必須チェック 
            '----------------------------------------------------------------------
            For iIdx = 0 To CmdArgs.Length - 1
                '起動引数の取得
                Select Case iIdx
                    Case 0
                        m_KaisyaCd = CmdArgs(iIdx).Trim
                    Case 1
                        m_TanmatuNm = CmdArgs(iIdx).Trim
                    Case 2
                        ' A non-numeric flag ends the run here; it is logged by the Finally block
                        ' rather than by the required check.
                        If Integer.TryParse(CmdArgs(iIdx).Trim, m_SyoriFl) = False Then
                            strErrMsg = "【For弥生SDK】処理区分が間違っています"
                            Exit Sub
                        End If
                    Case 3
                        m_FilePath = CmdArgs(iIdx).Trim
                    Case 4
                        m_KmkNm = CmdArgs(iIdx).Trim
                End Select
            Next


            '必須チェック
            If m_KaisyaCd = "" Or m_TanmatuNm = "" Or m_FilePath = "" Or (m_SyoriFl = 0 And m_KmkNm = "") Then
                strErrMsg = "【For弥生SDK】起動引数が足りません"
                Exit Sub
            End If

            ' m_SyoriFl keeps its -1 default unless parsed, so a negative value here means the
            ' flag was given as a negative number such as "-1".
            If m_SyoriFl < 0 Then
                strErrMsg = "【For弥生SDK】起動引数が足りません（処理区分が指定されていません）"
                Exit Sub
            End If


            '----------------------------------------------------------------------
            '接続文字列設定
            '----------------------------------------------------------------------
            iRet = m_com01.SetConnectionString("", m_startupDir & "\..\Reg\MainDB.udl")
            If iRet < 0 Then
                strErrMsg = m_com01.ErrorMessage
                Exit Sub
            End If

            ' The terminal name is set only after parsing, so this directory, like the ErrLogOut
            ' path, is per terminal.
            m_com01.m_logDir = m_startupDir & "\..\ErrLog\" & m_TanmatuNm

            ' GetUnyoInfoYayoi must run before the copies below, since it resets and then fills
            ' the module fields they read; on failure it has already set strErrMsg.
            iRet = GetUnyoInfoYayoi(strErrMsg)
            If iRet < 0 Then
                Exit Sub
            End If
            ' The settings are copied onto FK15 before FK15_YayoiDbOpen is called.
            FK15.m_YAYOI_KEISIKI = m_YAYOI_KEISIKI
            FK15.m_YAYOI_FOLDER = m_YAYOI_FOLDER
            FK15.m_YAYOI_DB_SERVER = m_YAYOI_DB_SERVER
            FK15.m_YAYOI_USE_SERVERINFO = m_YAYOI_USE_SERVERINFO
            FK15.m_YAYOI_DB_USER_NM = m_YAYOI_DB_USER_NM
            FK15.m_YAYOI_DB_PASSWORD = m_YAYOI_DB_PASSWORD
            FK15.m_YAYOI_HAITA = m_YAYOI_HAITA
            FK15.m_YAYOI_DATA_NM = m_YAYOI_DATA_NM
            FK15.m_YAYOI_USER_NM = m_YAYOI_USER_NM
            FK15.m_YAYOI_PASSWORD = m_YAYOI_PASSWORD


            '----------------------------------------------------------
            'DB接続 
            '----------------------------------------------------------
            iRet = FK15.FK15_YayoiDbOpen(strErrMsg)
            If iRet < 0 Then
                Exit Sub
            End If


            '----------------------------------------------------------
            '処理区分による分岐 
            '----------------------------------------------------------
            Select Case m_SyoriFl
                Case 0
                    '『弥生SDKを使う』を選択した場合の補助科目一覧を取得する処理
                    iRet = GetYayoiHjo_UseYayoiSDK(m_KmkNm, m_HjoList, strErrMsg)
                    If iRet < 0 Then
                        Exit Sub
                    End If

                    ' A return of 15 (no sub-accounts) is not below zero, so this call runs with
                    ' the empty initial list. Its message is kept and logged after the write.
                    Dim strHjoMsg As String = strErrMsg
                    ' WriteHjoList clears strErrMsg on entry, so a write failure replaces the
                    ' sub-account message with its own.
                    iRet = WriteHjoList(m_HjoList, m_FilePath, strErrMsg)
                    If iRet < 0 Then
                        Exit Sub
                    End If
                    strErrMsg = strHjoMsg
                ' Flag 1 needs no account name; m_FilePath is the file that receives the folder
                ' path.
                Case 1
                    '連携する弥生会計19インストールフォルダを設定する処理
                    iRet = WriteSDKPath(m_FilePath, strErrMsg)
                    If iRet < 0 Then
                        Exit Sub
                    End If
            End Select


            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the logged text ends with this
            ' module's type name and "Main".
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            'エラーメッセージ書込み 
            If strErrMsg <> "" Then
                ErrLogOut(strErrMsg)
            End If

            'DB切断
            Try
                ' The close is also attempted when opening failed or never ran, so any exception
                ' it throws is discarded here.
                FK15.FK15_YayoiDBClose()
            Catch ex As Exception
            End Try

        End Try

    End Sub

    Private Property CmdArgs As Object


    ''' <summary>
    '''起動引数
    ''' </summary>
    Private m_KaisyaCd As String = ""                   '会社CD
    Private m_TanmatuNm As String = ""                  '端末名
    Private m_SyoriFl As Integer = -1                   '処理FL
    Private m_KmkNm As String = ""                      '科目名（=総勘定科目名称）

    Private m_FilePath As String = "" 'SDKパス格納ファイルパス or 補助科目リスト出力先パス
    ''' <summary>
    '''運用設定情報（弥生会計）
    ''' </summary>
    Private m_YAYOI_KEISIKI As Integer = 0
    Private m_YAYOI_FOLDER As String = ""
    Private m_YAYOI_DB_SERVER As String = ""
    Private m_YAYOI_USE_SERVERINFO As Integer = 0
    Private m_YAYOI_DB_USER_NM As String = ""
    Private m_YAYOI_DB_PASSWORD As String = ""
    Private m_YAYOI_HAITA As Integer = 0
    Private m_YAYOI_DATA_NM As String = ""
    Private m_YAYOI_USER_NM As String = ""
    Private m_YAYOI_PASSWORD As String = ""

    ''' <summary>
    ''' Replaced by GetYayoiHjo_UseYayoiSDK only when sub-accounts are found; otherwise it stays
    ''' empty and an empty file is written.
    ''' </summary>
    Private m_HjoList As New List(Of String)
    ''' <summary>
    ''' 　開始フォルダー
    ''' </summary>
    Private m_startupDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location)


    '運用設定情報取得


    ''' <summary>
    ''' -------------------------------------------------------------------------------
    '''　運用設定マスタより弥生会計情報を取得する 
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0=正常 0以外=異常</returns>
    ''' <remarks></remarks>
    ''' <serial></serial>
    ''' <version>Ver.1.00.00</version>
    ''' -----------------------------------------------------------------------------
    Public Function GetUnyoInfoYayoi(ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 until every row has been read, so any early exit or exception reports
        ' failure.
        Dim dsUnyo As DataSet = Nothing
        Dim daUnyo As Com01Def.Com01Err
        Dim iListIdx As Integer
        Dim iRet As Integer = -255

        Dim nm As String
        Dim str As String

        Try
            PO_ErrMsg = ""

            'マスタ読込準備
            m_YAYOI_KEISIKI = 0
            m_YAYOI_FOLDER = ""
            m_YAYOI_DB_SERVER = ""
            m_YAYOI_USE_SERVERINFO = 0
            m_YAYOI_DB_USER_NM = ""
            m_YAYOI_DB_PASSWORD = ""
            m_YAYOI_HAITA = 0
            m_YAYOI_DATA_NM = ""
            m_YAYOI_USER_NM = ""
            m_YAYOI_PASSWORD = ""

            '運用設定マスタ読込処理
            Dim strSQL As String = ""
            strSQL = strSQL & "SELECT * FROM C15_UNYO "
            strSQL = strSQL & " WHERE "
            strSQL = strSQL & " UNYO_KEY LIKE 'YAYOI%' AND "
            strSQL = strSQL & " PG_ID = '' AND "
            strSQL = strSQL & " TAN_CD = '' AND "
            ' Quotes in the company code are doubled so the value stays one SQL string literal;
            ' the empty PG_ID and TAN_CD select company-wide rows.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(m_KaisyaCd, "'", "''") & "' "

            dsUnyo = New DataSet
            daUnyo = m_com01.ExecuteAdapter(strSQL, dsUnyo, "")

            ' A negative Com01Err means the read failed and Inv means no rows came back; either
            ' leaves the return at -255.
            If daUnyo < 0 Then
                PO_ErrMsg = "【For弥生SDK】運用設定マスタの読み込みに失敗しました"
                Exit Try

            ElseIf daUnyo = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "【For弥生SDK】運用設定データがありません"
                Exit Try

            Else

                For iListIdx = 0 To dsUnyo.Tables(0).Rows.Count - 1
                    With dsUnyo.Tables(0).Rows(iListIdx)

                        str = .Item("UNYO_VAL")
                        nm = .Item("UNYO_KEY")

                        If nm = "YAYOI_KEISIKI" Then
                            ' Assigning the string to an Integer field converts implicitly, so a
                            ' non-numeric value throws and is reported through the Catch block.
                            m_YAYOI_KEISIKI = str

                        ElseIf nm = "YAYOI_FOLDER" Then
                            m_YAYOI_FOLDER = str

                        ElseIf nm = "YAYOI_DB_SERVER" Then
                            m_YAYOI_DB_SERVER = str

                        ElseIf nm = "YAYOI_USE_SERVERINFO" Then
                            ' An empty value is mapped to 0 because converting "" to Integer would
                            ' throw.
                            If str = "" Then
                                m_YAYOI_USE_SERVERINFO = 0
                            Else
                                m_YAYOI_USE_SERVERINFO = str
                            End If

                        ElseIf nm = "YAYOI_DB_USER_NM" Then
                            m_YAYOI_DB_USER_NM = str

                        ElseIf nm = "YAYOI_DB_PASSWORD" Then
                            m_YAYOI_DB_PASSWORD = str

                        ElseIf nm = "YAYOI_HAITA" Then
                            If str = "" Then
                                m_YAYOI_HAITA = 0
                            Else
                                m_YAYOI_HAITA = str
                            End If

                        ElseIf nm = "YAYOI_DATA_NM" Then
                            m_YAYOI_DATA_NM = str

                        ElseIf nm = "YAYOI_USER_NM" Then
                            m_YAYOI_USER_NM = str

                        ElseIf nm = "YAYOI_PASSWORD" Then
                            m_YAYOI_PASSWORD = str

                        End If

                    End With

                Next


                ' Set to Nothing after disposal so the Finally block does not dispose it again.
                dsUnyo.Dispose()
                dsUnyo = Nothing

                iRet = 0

            End If

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            Try
                If dsUnyo IsNot Nothing Then
                    dsUnyo.Dispose()
                End If

            Catch ex As Exception
            End Try

        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' Appends one START/[message]/END block to a log file named per year and month; any I/O
    ''' failure is swallowed so logging cannot hide the original error.
    ''' </summary>
    Private Sub ErrLogOut(ByRef PI_ErrMsg As String)

        Dim strErrFilePath As String
        Dim strErrFileNm As String
        Dim sw As StreamWriter = Nothing


        strErrFileNm = "Com01Err_" & Format(Today(), "yyyyMM") & ".log"

        Try

            If m_startupDir = "" Then
                Exit Sub
            End If

            ' Without a terminal name the log goes directly into ErrLog instead of a per-terminal
            ' subfolder.
            If m_TanmatuNm <> "" Then
                strErrFilePath = m_startupDir & "\..\ErrLog\" & m_TanmatuNm & "\" & strErrFileNm
            Else
                strErrFilePath = m_startupDir & "\..\ErrLog\" & strErrFileNm
            End If


            ' The True argument appends, so repeated runs in the same month share one file.
            sw = New StreamWriter(strErrFilePath, True)

            sw.WriteLine("")
            sw.WriteLine("<<***** " & Format(Now(), "yyyy/MM/dd HH:mm:ss") & " START *****>>")
            sw.WriteLine("[message]  " & PI_ErrMsg)
            sw.WriteLine("<<***** " & Format(Now(), "yyyy/MM/dd HH:mm:ss") & " END   *****>>")

            sw.Close()
            sw.Dispose()
            sw = Nothing

        Catch ex As Exception
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the general account by exact name, then fetches its sub-accounts and returns 0 with
    ''' their names, 15 when there are none, or -255 on failure.
    ''' </summary>
    Public Function GetYayoiHjo_UseYayoiSDK(ByVal PI_KmkNm As String, ByRef PO_HjoList As List(Of String), ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer

        Dim iIdx As Integer

        Dim strKanjyoId As String = ""

        Dim iRtn As Integer = -255
        Dim typKanjyou() As FK15.typYkkKamoku

        Try
            PO_ErrMsg = ""
            typKanjyou = Nothing

            '勘定科目一覧取得 
            iRet = FK15.FK15_GetKanjoKamokuList(typKanjyou, PO_ErrMsg, YSK11.YSK_DC_Side.YSK_DC_NoType)
            If iRet < 0 Then
                Exit Try
            End If

            '渡ってきた科目名称を持つ科目があるか調査 
            For iIdx = 0 To typKanjyou.Length - 1
                If PI_KmkNm = typKanjyou(iIdx).KamokuNm Then
                    strKanjyoId = typKanjyou(iIdx).KanjoId
                    Exit For
                End If
            Next
            If strKanjyoId = "" Then
                PO_ErrMsg = "【For弥生SDK】仕訳設定に指定されている掛売上の総勘定科目の情報を弥生DBから取得できませんでした"
                Exit Try
            End If

            ' The array is reset to one element before it is reused for the sub-account list.
            ReDim typKanjyou(0)

            '補助科目一覧取得 
            iRet = FK15.FK15_GetHojoKamokuList(strKanjyoId, typKanjyou, PO_ErrMsg)
            If iRet < 0 Then
                PO_ErrMsg = "【For弥生SDK】弥生補助科目の取得に失敗しました" & vbNewLine & vbNewLine & PO_ErrMsg
                Exit Try
            End If
            ' A single entry with a blank name is how an empty result shows up here, so it returns
            ' 15 with a message instead of writing a blank line.
            If typKanjyou.Length = 1 And Trim(typKanjyou(0).KamokuNm) = "" Then
                PO_ErrMsg = "【For弥生SDK】" & PI_KmkNm & "に指定されている勘定科目の補助科目は弥生会計に１つも登録されていません"
                iRtn = 15
                Exit Try
            End If

            'Listに取得した補助科目を格納する 
            PO_HjoList = New List(Of String)
            For iIdx = 0 To typKanjyou.Length - 1
                PO_HjoList.Add(typKanjyou(iIdx).KamokuNm)

            Next

            iRtn = 0


        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            'DB切断
            Try
                ' The database is closed here whatever the outcome, and Main also attempts its own
                ' close afterwards.
                FK15.FK15_YayoiDBClose()
            Catch ex As Exception
            End Try

        End Try

        Return iRtn

    End Function


    ''' <summary>
    ''' Overwrites the file in Shift_JIS. An exception returns -255 with its message.
    ''' </summary>
    Public Function WriteHjoList(ByRef PI_HjoList As List(Of String), ByRef PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

        Dim sw As StreamWriter = Nothing

        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            sw = New StreamWriter(PI_FilePath, False, Encoding.GetEncoding("shift_jis"))

            '補助科目をファイルへ書込む 
            Dim i As Integer
            ' Each name becomes one line, in the order it was returned; an empty list leaves an
            ' empty file.
            For i = 0 To PI_HjoList.Count - 1
                sw.WriteLine(PI_HjoList.Item(i))
            Next

            sw.Close()
            sw.Dispose()
            ' Cleared after closing so the Finally block does not close it a second time.
            sw = Nothing

            iRtn = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If

        End Try

        Return iRtn


    End Function

    ''' <summary>
    ''' Builds a folder path from two values returned by FK15_GetSiwakeImportInfo and overwrites the
    ''' target file with it, returning 0 or -255.
    ''' </summary>
    Public Function WriteSDKPath(ByRef PI_FilePath As String, ByRef PO_ErrMsg As String) As Integer

        Dim sw As StreamWriter = Nothing
        Dim iRtn As Integer = -255

        Dim iRet As Integer

        Dim strPath As String = ""
        Dim strDantai As String = ""
        Dim strKaikei As String = ""

        Try
            PO_ErrMsg = ""

            iRet = FK15.FK15_GetSiwakeImportInfo(strDantai, strKaikei, PO_ErrMsg)
            ' Any non-zero result stops here, not only negative ones, and its message is passed
            ' back unchanged.
            If iRet <> 0 Then
                Exit Try
            End If

            ' The parts are trimmed and joined with exactly one separator: "C:\A\" with "B" and
            ' "C:\A" with "B" both give "C:\A\B".
            If Trim(strDantai).EndsWith("\") Then
                strPath = Trim(strDantai) & Trim(strKaikei)
            Else
                strPath = Trim(strDantai) & "\" & Trim(strKaikei)
            End If

            ' Overwrites the file with a single line in Shift_JIS.
            sw = New StreamWriter(PI_FilePath, False, Encoding.GetEncoding("shift_jis"))
            sw.WriteLine(strPath)
            sw.Close()
            sw.Dispose()
            sw = Nothing

            iRtn = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If
        End Try

        Return iRtn


    End Function

End Module
End Namespace
