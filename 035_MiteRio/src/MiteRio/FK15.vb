' Wraps the YSK11 accounting SDK behind module-level state. FK15_YayoiDbOpen reads the public
' connection settings, then configures and opens one shared KMKaikeiDataOpen held in gykkOpenObj.
' FK15_YayoiDBClose closes it and drops the cached account list and import helper. The lookup
' functions use gykkOpenObj only as an "is open" check, then either lazily create and reuse
' mykkKamokuObj or mykkShiwakeImportHelperObj, or build a short-lived trial-balance object for
' departments. Each Function returns 0 on success and -255 otherwise, with a readable reason in
' its ByRef error message, because every exception is caught inside.
Imports YSK11

Namespace MiteRio
''' <summary>
''' Holds one module-wide connection and two lazily built SDK helpers. The helpers survive between
''' calls until FK15_YayoiDBClose sets them to Nothing, so open must come before any lookup and
''' close releases all three.
''' </summary>
Public Module FK15
    Const C_MODULE_NAME = "MDL_FK15"

    '弥生会計ID
    Const YAYOI_COMPANY_ID As Long = 1

    '弥生会計オブジェクト
    Public gykkOpenObj As KMKaikeiDataOpen                  '弥生会計オブジェクト

    '弥生会計科目リストオブジェクト
    Public mykkKamokuObj As KMKamokuList

    '仕訳インポートヘルパーオブジェクト
    Public mykkShiwakeImportHelperObj As KMShiwakeImportHelper

    '接続設定
    Public m_YAYOI_KEISIKI As Integer
    ''' <summary>
    ''' These settings are read only by FK15_YayoiDbOpen and must be filled before it runs. Kind 2
    ''' uses the folder path here; any other kind uses m_YAYOI_DB_SERVER, plus the DB user and
    ''' password when m_YAYOI_USE_SERVERINFO is 1.
    ''' </summary>
    Public m_YAYOI_FOLDER As String
    Public m_YAYOI_DB_SERVER As String
    Public m_YAYOI_USE_SERVERINFO As Integer
    Public m_YAYOI_DB_USER_NM As String
    Public m_YAYOI_DB_PASSWORD As String
    ''' <summary>
    ''' Takes effect only when it is 1 and m_YAYOI_KEISIKI is also 1, and then only with an SDK
    ''' version of 109 or more, where it turns exclusive open off.
    ''' </summary>
    Public m_YAYOI_HAITA As Integer
    ''' <summary>
    ''' The data name and login user name must be non-blank for the open to proceed; the login
    ''' password is passed through unchecked and may be blank.
    ''' </summary>
    Public m_YAYOI_DATA_NM As String
    Public m_YAYOI_USER_NM As String
    Public m_YAYOI_PASSWORD As String

    '
    'YayoiDataStructure.cls
    '
    '弥生会計勘定科目構造体
    Public Structure typYkkKamoku
        ''' <summary>
        ''' Filled by both list functions; HojoId keeps the sub-account id as text, and TaisyakuKbn
        ''' is set only by FK15_GetKanjoKamokuList.
        ''' </summary>
        Dim KanjoId As String           '勘定科目ID
        Dim HojoId As String            '補助科目ID
        Dim KamokuNm As String          '勘定科目名
        Dim TaisyakuKbn As YSK11.YSK_DC_Side        '貸借区分

        '
        'Initialize
        '　機能：構造体の値をクリアする
        '
        Public Sub Initialize()
            ' Elements added by ReDim Preserve start with Nothing strings, not empty ones; only
            ' this call gives blank text and the NoType side.
            KanjoId = ""
            HojoId = ""
            KamokuNm = ""
            TaisyakuKbn = YSK_DC_Side.YSK_DC_NoType
        End Sub
    End Structure

    '弥生会計部門構造体
    Public Structure typYkkBumon
        ''' <summary>
        ''' One row of FK15_GetBumonList; KaisoLevel comes from the department snapshot, and every
        ''' other field comes straight from the department record.
        ''' </summary>
        Dim BumonId As String           '部門ID
        Dim BumonNm As String           '部門名
        Dim KaisoLevel As Short         '階層レベル
        Dim OyaBumonId As String        '親部門ID
        Dim BumonCommonId As String     '部門共通名
        Dim KoBumonNum As Integer       '子部門数
        Dim IsShow As Boolean           '表示区分

        '
        'Initialize
        '　機能：構造体の値をクリアする
        '
        Public Sub Initialize()
            BumonId = ""
            BumonNm = ""
            KaisoLevel = 0
            OyaBumonId = ""
            BumonCommonId = ""
            KoBumonNum = 0
            IsShow = False
        End Sub
    End Structure

    '
    'FK15_YayoiDbOpen
    '　機能：弥生会計DBをオープンする
    '
    'Return
    '   0 = 正常
    Public Function FK15_YayoiDbOpen(ByRef PO_ErrMsg As String) As Integer

        Const C_FUNC_NAME As String = "FK15_YayoiDbOpen"

        ' -255 stays the result for every validation exit (Exit Try) and every caught exception;
        ' only reaching the end of the Try sets 0.
        Dim ret As Integer : ret = -255

        Try

            Dim ykkSystemObj As YSK11.SystemCheck
            Dim versionNo As Long

            PO_ErrMsg = ""

            ' Validation runs before any SDK object is touched, so a missing setting returns with
            ' only PO_ErrMsg set and leaves an existing gykkOpenObj as it was.
            If m_YAYOI_KEISIKI = 2 Then

                If Trim(m_YAYOI_FOLDER) = "" Then
                    PO_ErrMsg = "弥生会計のデータフォルダが設定されていません"
                    Exit Try
                End If

            Else

                If Trim(m_YAYOI_DB_SERVER) = "" Then
                    PO_ErrMsg = "弥生会計のサーバーが設定されていません"
                    Exit Try
                End If

                ' A server login user is required only when server login info is switched on; its
                ' password is not checked.
                If m_YAYOI_USE_SERVERINFO = 1 Then
                    If Trim(m_YAYOI_DB_USER_NM) = "" Then
                        PO_ErrMsg = "弥生会計のサーバーユーザー情報が設定されていません"
                        Exit Try
                    End If
                End If

            End If

            If Trim(m_YAYOI_DATA_NM) = "" Then
                PO_ErrMsg = "弥生会計のデータ名が設定されていません"
                Exit Try
            End If

            If Trim(m_YAYOI_USER_NM) = "" Then
                PO_ErrMsg = "弥生会計のユーザ名が設定されていません"
                Exit Try
            End If

            ' Created once and kept: if an earlier open succeeded and was never closed, the same
            ' object is reconfigured and Open is called on it again.
            If gykkOpenObj Is Nothing Then
                gykkOpenObj = New YSK11.KMKaikeiDataOpen
                gykkOpenObj.Initialize()
            End If

            gykkOpenObj.SetDatabaseKind(m_YAYOI_KEISIKI)

            If m_YAYOI_KEISIKI = 2 Then
                gykkOpenObj.SetFolderName(m_YAYOI_FOLDER)
            Else
                gykkOpenObj.SetServerName(m_YAYOI_DB_SERVER)
                If m_YAYOI_USE_SERVERINFO = 1 Then
                    gykkOpenObj.SetUseServerLoginUserInfo(True)
                Else
                    gykkOpenObj.SetUseServerLoginUserInfo(False)
                End If
                If m_YAYOI_USE_SERVERINFO = 1 Then
                    gykkOpenObj.SetServerLoginUserName(m_YAYOI_DB_USER_NM)
                    gykkOpenObj.SetServerLoginPassword(m_YAYOI_DB_PASSWORD)
                End If
            End If
            ' Each list is initialized just before the matching choice is made: data list then
            ' data name, user list then login user and password.
            gykkOpenObj.InitDataList()
            gykkOpenObj.SetDataName(m_YAYOI_DATA_NM)
            gykkOpenObj.InitUserList()
            gykkOpenObj.SetLoginUserName(m_YAYOI_USER_NM)
            gykkOpenObj.SetLoginUserPassword(m_YAYOI_PASSWORD)

            ' Both flags must equal 1; for example, HAITA 1 with kind 2 skips this block, and the
            ' open mode keeps the object's default.
            If m_YAYOI_HAITA = 1 And m_YAYOI_KEISIKI = 1 Then
                ykkSystemObj = New YSK11.SystemCheck
                versionNo = ykkSystemObj.GetYayoiKaikeiSDKVersion()
                If versionNo >= 109 Then
                    gykkOpenObj.SetExclusiveOpenMode(False)
                End If
                ykkSystemObj = Nothing
            End If
            gykkOpenObj.Open()

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame
            sf = (New StackTrace).GetFrame(0)

            ' Frame 0 of a fresh StackTrace is this method, so the message ends with the module
            ' type name and the function name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' A null object here means New KMKaikeiDataOpen itself threw, which is reported as a
            ' possibly missing SDK install.
            If gykkOpenObj Is Nothing Then
                PO_ErrMsg = PO_ErrMsg & vbCrLf & "弥生会計SDKがインストールされていない可能性があります"
            Else
                ' Err reflects the caught exception; a code inside this range adds the connection
                ' hint and its description, and any other code leaves only the base message.
                If Err.Number >= &H80040200 And Err.Number <= &H8004FFFF Then
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "弥生会計に接続できませんでした" & vbCrLf & "(" & Err.Description & ")" & vbCrLf & vbCrLf & "弥生会計を起動している場合は、弥生会計を終了させてから再度実行してください" & vbCrLf & "弥生会計を起動していない場合は、弥生会計への接続設定を確認してください"
                End If
            End If

            ' The failed object is closed and dropped so the next call starts from a new instance;
            ' if Close also throws, the reference is still cleared.
            Try
                If gykkOpenObj IsNot Nothing Then
                    gykkOpenObj.Close()
                    gykkOpenObj = Nothing
                End If
            Catch ex2 As Exception
                gykkOpenObj = Nothing

            End Try

        Finally

        End Try

        Return ret

    End Function

    '
    'FK15_YayoiDBClose
    '　機能：弥生会計DBをクローズする
    '
    Public Sub FK15_YayoiDBClose()
        Const C_FUNC_NAME As String = "FK15_YayoiDBClose"

        Try

            'オブジェクトを破棄する
            mykkKamokuObj = Nothing
            mykkShiwakeImportHelperObj = Nothing
            ' The cached helpers are cleared first. If nothing is open, Close on Nothing throws
            ' and the empty Catch absorbs it, so a second close call returns quietly.
            gykkOpenObj.Close()
            gykkOpenObj = Nothing

        Catch ex As Exception

        Finally

        End Try
    End Sub

    '
    'FK15_GetKanjoKamokuList
    '　機能：弥生会計勘定科目マスタより勘定科目リストを取得する
    '
    'Return
    '   0 = 正常
    '
    Function FK15_GetKanjoKamokuList(ByRef PO_Kmk() As typYkkKamoku, ByRef PO_ErrMsg As String, Optional ByVal PI_TaisyakuKbn As YSK_DC_Side = YSK_DC_Side.YSK_DC_NoType) As Integer

        Const C_FUNC_NAME As String = "FK15_GetKanjoKamokuList"

        Dim ret As Integer : ret = -255
        Dim kamokuId As New KMKamokuId
        Dim kamokuRec As KMKamokuListRecord
        Dim viewCnt As Short
        Dim roopCnt1 As Short
        Dim kanjoKamokuCnt As Integer
        Dim roopCnt2 As Integer
        Dim cnt As Integer
        Dim getTaisyakuKbn As YSK_DC_Side

        Try

            PO_ErrMsg = ""
            cnt = 0
            ' The output starts with one element, so with no match or on an early exit the caller
            ' gets a length-1 array holding a default entry. After n matches (n ≥ 1) the bounds
            ' are 0 to n-1.
            ReDim PO_Kmk(cnt)

            If gykkOpenObj Is Nothing Then
                PO_ErrMsg = "弥生会計に接続されていません"
                Exit Try
            End If

            If mykkKamokuObj Is Nothing Then
                mykkKamokuObj = New KMKamokuList
                mykkKamokuObj.Initialize()
            End If

            ' A single record object is reused for every account; each GetRecord call overwrites
            ' its contents.
            kamokuRec = mykkKamokuObj.CreateKamokuListRecord()

            viewCnt = mykkKamokuObj.GetKamokuViewCount()

            ' Accounts from every view are appended in view order, with no check for an id already
            ' seen in an earlier view. A failing ChangeKamokuView returns -255, but rows appended
            ' before it stay in PO_Kmk.
            For roopCnt1 = 0 To viewCnt - 1

                If mykkKamokuObj.ChangeKamokuView(roopCnt1) = False Then
                    PO_ErrMsg = "科目ビューの変更に失敗しました"
                    Exit Try
                End If

                kanjoKamokuCnt = mykkKamokuObj.GetKanjoCountInCurrentView()

                '勘定科目数分繰り返し
                For roopCnt2 = 0 To kanjoKamokuCnt - 1

                    mykkKamokuObj.GetKanjoFromLineNumber(roopCnt2, kamokuId)
                    mykkKamokuObj.GetRecord(kamokuId, kamokuRec)

                    ' An entry is kept only when the id is flagged as an account and its record is
                    ' an account; everything else on the line is skipped.
                    If kamokuId.IsKanjo And kamokuRec.IsKamoku Then
                        getTaisyakuKbn = kamokuRec.GetTaishakuKubun()

                        ' With Debit or Credit, only that side is kept; NoType (the default) or
                        ' any other value keeps all. Example: sides Debit, Credit, Debit with
                        ' filter Debit give cnt 2 and bounds 0..1.
                        Select Case PI_TaisyakuKbn
                            Case YSK_DC_Side.YSK_DC_Debit
                                If getTaisyakuKbn <> YSK_DC_Side.YSK_DC_Debit Then
                                    ' Continue For resumes the inner roopCnt2 loop, skipping the
                                    ' append for this account.
                                    Continue For
                                End If

                                ReDim Preserve PO_Kmk(cnt)
                                With PO_Kmk(cnt)
                                    .KanjoId = kamokuId.KanjoId
                                    .HojoId = kamokuId.HojoId
                                    .KamokuNm = kamokuRec.GetName()
                                    .TaisyakuKbn = kamokuRec.GetTaishakuKubun()
                                End With
                                cnt = cnt + 1

                            Case YSK_DC_Side.YSK_DC_Credit
                                If getTaisyakuKbn <> YSK_DC_Side.YSK_DC_Credit Then
                                    Continue For
                                End If

                                ReDim Preserve PO_Kmk(cnt)
                                With PO_Kmk(cnt)
                                    .KanjoId = kamokuId.KanjoId
                                    .HojoId = kamokuId.HojoId
                                    .KamokuNm = kamokuRec.GetName()
                                    .TaisyakuKbn = kamokuRec.GetTaishakuKubun()
                                End With
                                cnt = cnt + 1

                            Case Else
                                ReDim Preserve PO_Kmk(cnt)
                                With PO_Kmk(cnt)
                                    .KanjoId = kamokuId.KanjoId
                                    .HojoId = kamokuId.HojoId
                                    .KamokuNm = kamokuRec.GetName()
                                    .TaisyakuKbn = kamokuRec.GetTaishakuKubun()
                                End With
                                cnt = cnt + 1

                        End Select

                    End If

                Next roopCnt2

            Next roopCnt1

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame
            sf = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            kamokuRec = Nothing
            kamokuId = Nothing
        End Try

        Return ret

    End Function

    '
    'FK15_GetHojoKamokuList
    '　機能：弥生会計勘定科目マスタより補助科目リストを取得する
    '
    'Return
    '   0 = 正常
    '
    Function FK15_GetHojoKamokuList(ByVal PI_KanjoKmkID As String, ByRef PO_HojoKmk() As typYkkKamoku, ByRef PO_ErrMsg As String) As Integer

        Const C_FUNC_NAME As String = "FK15_GetHojoKamokuList"

        Dim ret As Integer : ret = -255
        Dim kamokuId As New YSK11.KMKamokuId
        Dim kamokuRec As YSK11.KMKamokuListRecord
        Dim hojoKamokuCnt As Integer
        Dim roopCnt As Integer
        Dim cnt As Integer
        Dim hojoKamokuId As New YSK11.KMKamokuId

        Try

            PO_ErrMsg = ""
            cnt = 0
            ' Same one-element start as the account list: zero sub-accounts, or any early exit,
            ' still yields one default entry.
            ReDim PO_HojoKmk(cnt)

            If gykkOpenObj Is Nothing Then
                PO_ErrMsg = "弥生会計に接続されていません"
                Exit Try
            End If

            If PI_KanjoKmkID = "" Then
                PO_ErrMsg = "勘定科目コードが指定されていません"
                Exit Try
            End If

            If mykkKamokuObj Is Nothing Then
                mykkKamokuObj = New YSK11.KMKamokuList
                mykkKamokuObj.Initialize()
            End If

            kamokuRec = mykkKamokuObj.CreateKamokuListRecord()

            ' The parent id passed to GetHojoCount and GetHojoFromLineNumber carries the given
            ' account code with HojoId 0.
            kamokuId.KanjoId = PI_KanjoKmkID
            kamokuId.HojoId = 0
            hojoKamokuCnt = mykkKamokuObj.GetHojoCount(kamokuId)
            cnt = 0
            ' The record object is reused for each sub-account; TaisyakuKbn is never filled here
            ' and keeps the structure default.
            For roopCnt = 0 To hojoKamokuCnt - 1
                mykkKamokuObj.GetHojoFromLineNumber(kamokuId, roopCnt, hojoKamokuId)
                mykkKamokuObj.GetRecord(hojoKamokuId, kamokuRec)
                ReDim Preserve PO_HojoKmk(cnt)
                With PO_HojoKmk(cnt)
                    .KanjoId = hojoKamokuId.KanjoId
                    .HojoId = hojoKamokuId.HojoId
                    .KamokuNm = kamokuRec.GetName()
                End With
                cnt = cnt + 1
            Next roopCnt

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame
            sf = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            kamokuRec = Nothing
            hojoKamokuId = Nothing
            kamokuId = Nothing
        End Try

        Return ret

    End Function

    '
    'FK15_GetBumonList
    '　機能：弥生会計部門マスタより部門リストを取得する
    '
    Function FK15_GetBumonList(ByRef PO_Bumon() As typYkkBumon, ByRef PO_ErrMsg As String, Optional ByVal PI_GetHihyoji As Boolean = False) As Integer

        Const C_FUNC_NAME As String = "FK15_GetBumonList"

        Dim ret As Integer : ret = -255
        Dim eos As Integer
        Dim bumonRec As New KMBumonRecord
        Dim cs As KMBumonSnapShot
        Dim ss As KMGetsujiShisanhyo = Nothing
        Dim bumonCnt As Integer
        Dim roopCnt As Integer
        Dim cnt As Integer

        Try

            PO_ErrMsg = ""

            If gykkOpenObj Is Nothing Then
                PO_ErrMsg = "弥生会計に接続されていません"
                Exit Try
            End If

            cnt = 0
            ' Reset only after the open check, so a not-open exit leaves PO_Bumon as the caller
            ' passed it, unlike the two account lists, which reset first.
            ReDim PO_Bumon(cnt)

            If ss Is Nothing Then
                ss = New KMGetsujiShisanhyo
            End If
            ' A new trial-balance object is built on every call and released in Finally, unlike
            ' the cached account list; its department snapshot supplies every row.
            ss.Initialize()

            cs = ss.GetBumonSnapShot()
            bumonCnt = cs.GetAllCount()

            For roopCnt = 0 To bumonCnt - 1

                '部門IDを取得
                eos = cs.GetIdFromLineNumber(roopCnt)

                '共通の場合は対象外
                If eos = 1 Or cs.IsCommon(eos) = True Then
                    ' Besides entries the snapshot marks as common, the id 1 is excluded whatever
                    ' its flag, and neither case reads a record.
                    Continue For
                End If

                '部門レコードを取得
                Call cs.GetRecord(eos, bumonRec)

                '表示区分
                If PI_GetHihyoji = False Then
                    ' With the default False, hidden departments are skipped; passing True also
                    ' returns them with IsShow False. cnt grows only for kept rows, so the array
                    ' stays dense.
                    If bumonRec.IsShow = False Then
                        Continue For
                    End If
                End If

                ReDim Preserve PO_Bumon(cnt)

                With PO_Bumon(cnt)
                    .BumonId = bumonRec.Id                                          'ID
                    .BumonNm = bumonRec.Name                                        '名称
                    ' The level is looked up by id from the snapshot rather than read from the
                    ' record.
                    .KaisoLevel = cs.GetKaisoLevel(bumonRec.Id)                     '階層レベル
                    .OyaBumonId = bumonRec.OyaBumonId                               '親部門ID
                    .BumonCommonId = bumonRec.BumonCommonId                         '部門共通名ID
                    .KoBumonNum = bumonRec.KoBumonNum                               '子部門数
                    .IsShow = bumonRec.IsShow                                       '表示区分
                End With

                cnt = cnt + 1

            Next roopCnt

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame
            sf = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ss = Nothing
            cs = Nothing
            bumonRec = Nothing
        End Try

        Return ret

    End Function

    '
    'FK15_GetSiwakeImportInfo
    '　機能：弥生会計のデータフォルダパス,仕訳ファイル名を取得する
    '
    'Return
    '   0 = 正常
    Function FK15_GetSiwakeImportInfo(ByRef PO_SiwakeDir As String, ByRef PO_SiwakeFile As String, ByRef PO_ErrMsg As String) As Integer

        Const C_FUNC_NAME As String = "FK15_GetSiwakeImportInfo"

        Dim ret As Integer : ret = -255

        Try

            PO_ErrMsg = ""
            ' Both outputs are blanked first, so a failure never leaves values from an earlier
            ' call.
            PO_SiwakeDir = ""
            PO_SiwakeFile = ""

            If gykkOpenObj Is Nothing Then
                PO_ErrMsg = "弥生会計に接続されていません"
                Exit Try
            End If

            ' The helper is shared with FK15_GetDefaultZeiKubunName and lives until
            ' FK15_YayoiDBClose clears it.
            If mykkShiwakeImportHelperObj Is Nothing Then
                mykkShiwakeImportHelperObj = New KMShiwakeImportHelper
                mykkShiwakeImportHelperObj.Initialize()
            End If

            PO_SiwakeDir = mykkShiwakeImportHelperObj.GetImportFolderPath()
            PO_SiwakeFile = mykkShiwakeImportHelperObj.GetImportFileName()

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame
            sf = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

        End Try

        Return ret

    End Function

    '
    'FK15_GetDefaultZeiKubunName
    '　機能：弥生会計仕訳インポートヘルパーより勘定科目ごとのデフォルト税区分名を取得する
    '
    'Return
    '   0 = 正常
    Function FK15_GetDefaultZeiKubunName(ByVal PI_KanjoKmkID As String, ByRef PO_ZeikubunName As String, ByRef PO_ErrMsg As String) As Integer

        Const C_FUNC_NAME As String = "FK15_GetDefaultZeiKubunName"

        Dim kmkId As New KMKamokuId
        Dim ret As Integer : ret = -255

        Try

            PO_ErrMsg = ""
            PO_ZeikubunName = ""

            If gykkOpenObj Is Nothing Then
                PO_ErrMsg = "弥生会計に接続されていません"
                Exit Try
            End If

            If PI_KanjoKmkID = "" Then
                PO_ErrMsg = "勘定科目コードが指定されていません"
                Exit Try
            End If

            kmkId.KanjoId = PI_KanjoKmkID
            ' The id carries only the given account code, with HojoId 0, built the same way as the
            ' parent id in FK15_GetHojoKamokuList.
            kmkId.HojoId = 0

            If mykkShiwakeImportHelperObj Is Nothing Then
                mykkShiwakeImportHelperObj = New KMShiwakeImportHelper
                mykkShiwakeImportHelperObj.Initialize()
            End If

            ' The name is returned exactly as the helper gives it; its content is not checked, so
            ' success does not imply a non-empty name.
            PO_ZeikubunName = mykkShiwakeImportHelperObj.GetDefaultZeiKubunName(kmkId)

            ret = 0

        Catch ex As Exception
            Dim sf As StackFrame
            sf = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            kmkId = Nothing
        End Try

        Return ret

    End Function

End Module
End Namespace
