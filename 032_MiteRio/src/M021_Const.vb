' Holds the shared constants and process-wide state for the settlement-date conversion program.
' These are form and program IDs, message texts, return codes, INI key names and print column
' names. Shared fields also carry the caller's window handle, the loaded INI settings and the
' source slip-date range. Every member is Shared, so all code in the process reads and writes the
' same values for its whole lifetime. Message constants containing {0} or {1} are composite-format
' templates whose placeholders must be filled by String.Format before display.
Option Strict Off
Option Explicit On

Public Class M021_Const
    '共通項目
    Public Shared _updDenYmdStart As String            '変換元伝票日付（開始）
    Public Shared _updDenYmdEnd As String              '変換元伝票日付（終了）

    'FORM NAME
    Public Shared Readonly CSTR_FORM_NAME As String = "決算年月日変換"
    'MESSAGE BOX
    Public Shared Readonly CSTR_MSGBOX_TITLE As String = "決算年月日変換"
    Public Shared Readonly CSTR_COM09_001_TITLE As String = "更新中"

    'PG_ID
    Public Shared Readonly CSTR_PG_ID As String = "M021"

    'FRM_PID
    Public Shared Readonly CSTR_FRM_M021_001 As String = "FRM_M021_001"
    Public Shared Readonly CSTR_FRM_M021_002 As String = "FRM_M021_002"

    'Errorログ書き込み用ファイル名（フルパスはAPサーバーのAPログファイル出力パスより取得
    Public Shared Readonly CSTR_ERR_LOG_FILE_PATH As String = "\M021Err_" & Format(System.DateTime.Today, "yyyyMMdd") & ".log"

    '決算年月日変換開始前処理起動プログラムID
    Public Shared Readonly CSTR_DB_BACKUP_PG_ID As String = "F15" 'データベース
    Public Shared Readonly CSTR_DB_BACKUP_PG_NM As String = "データベース" 'データベース
    Public Shared Readonly CSTR_EXE_C15 As String = "FkHb_F15.exe"

    '備考文字列初期値
    Public Shared Readonly CSTR_INIT_BIKOU As String = "～につき決算年月日を変更"

    '処理戻り(OK)
    Public Shared Readonly CINT_RET_EXIST As Integer = 0            'データあり
    Public Shared Readonly CINT_RET_NOTHNG As Integer = 15          '指定した条件に該当するデータが取得出来ませんでした
    Public Shared Readonly CINT_RET_REFER_CANCEL As Integer = 100   '参照キャンセル
    Public Shared Readonly CINT_RET_ERR_NUMBER As Integer = -255    '指定した値が数値でない

    '会社運用マスタキー
    Public Shared Readonly CSTR_UNYO_KEY_KAISI_YMD As String = "KAISI_YMD"

    ' INIファイル
    '**************************- ＩＮＩファイルキー ***************************
    Public Shared Readonly CSTR_INI_KEY_SECTION_FRM As String = CSTR_FRM_M021_001 '対象フォームキー
    Public Shared Readonly CSTR_INI_KEY_FORM_STATE As String = "WindowState"
    Public Shared Readonly CSTR_INI_KEY_FORM_WIDTH As String = "GamenWidth"
    Public Shared Readonly CSTR_INI_KEY_FORM_HIGHT As String = "GamenHeight"
    Public Shared Readonly CSTR_INI_KEY_LOCATION_TOP As String = "GamenTop"
    Public Shared Readonly CSTR_INI_KEY_LOCATION_LEFT As String = "GamenLeft"

    ' *** 共通メッセージ ***
    Public Shared Readonly CMSG_W_PG_LOAD As String = "このアプリケーションを複数起動することはできません。"
    Public Shared Readonly CMSG_I_NO_DATA As String = "検索結果は０件でした。"
    Public Shared Readonly CMSG_I_UPD_END As String = "更新が完了しました。"
    Public Shared Readonly CMSG_W_STOP_OUTPUT As String = "処理を中止しました。"

    'エラーメッセージ
    Public Shared Readonly CMSG_W_DB_UNYO_SET As String = "運用設定マスタの登録/更新に失敗しました。"
    Public Shared Readonly CMSG_W_DB_UNYO_GET As String = "運用設定マスタの取得に失敗しました。"
    ''' <summary>
    ''' Needs two arguments to String.Format, and passing fewer throws FormatException;
    ''' CMSG_W_EXE_OPEN_02 needs one.
    ''' </summary>
    Public Shared Readonly CMSG_W_EXE_OPEN_01 As String = "{0}画面は表示中です。{1}画面を閉じてからOKボタンをクリックしてください。"
    Public Shared Readonly CMSG_W_EXE_OPEN_02 As String = "{0}をしない場合は「キャンセル」をクリックしてください。"

    '変換実行確認メッセージ
    Public Shared Readonly CMSG_Q_HENKAN_01 As String = "全マスタ及び、全データの【決算年月日】を変更します。"
    Public Shared Readonly CMSG_Q_HENKAN_02 As String = "よろしいですか？"

    'チェック用エラーメッセージ
    Public Shared Readonly CMSG_W_CHK_OLD_NULL As String = "旧{0}が入力されていません。"    '汎用
    Public Shared Readonly CMSG_W_CHK_NEW_NULL As String = "新{0}が入力されていません。"    '汎用
    Public Shared Readonly CMSG_W_CHK_BIKOU_NULL As String = "備考が入力されていません。"
    Public Shared Readonly CMSG_W_CHK_SAME_CD As String = "新旧コードで同一の値は変換できません。"
    Public Shared Readonly CMSG_W_CHK_EDIT_DONYUYMD_PREV As String = "導入年月日以前の決算年月日のコード変更はできません。"
    Public Shared Readonly CMSG_W_CHK_EDIT_DONYUYMD As String = "導入年月日から１年を超える決算年月日のコード変更はできません。"
    Public Shared Readonly CMSG_W_CHK_EDIT_SETL As String = "直前決算年月日を基準に１年を超える決算年月日のコード変更はできません。"
    Public Shared Readonly CMSG_W_CHK_INIT_SETL As String = "初期データの決算年月日は変更できません。"
    Public Shared Readonly CMSG_W_CHK_NEW_SETL As String = "新決算年月日は、直前決算年月日以前の日に変更はできません。"

    '印刷用データフィールドタイトル一覧（FPのセットで用いる※印刷のみ）
    Public Shared Readonly CSTR_SPR_COL01 As String = "HenkoYmd"
    Public Shared Readonly CSTR_SPR_COL02 As String = "OldSetlYmd"
    Public Shared Readonly CSTR_SPR_COL03 As String = "NewSetlYmd"
    Public Shared Readonly CSTR_SPR_COL04 As String = "HenkoTantoNm"
    Public Shared Readonly CSTR_SPR_COL05 As String = "Bikou"

    Public Shared Readonly CINT_PARAM_WIN_HANDLE As Integer = 1
    Public Shared Readonly CINT_PARAM_SETTLING_DAY As Integer = 2

    ''' <summary>
    ''' Public as well as exposed by MyWinHandle; both read and write this single shared value,
    ''' which is 0 until something sets it.
    ''' </summary>
    Public Shared _win_Handle_Yobidasi_Moto_ As Integer = 0
    Public Shared Property MyWinHandle() As Integer
        Get
            Return _win_Handle_Yobidasi_Moto_
        End Get
        Set(ByVal value As Integer)
            _win_Handle_Yobidasi_Moto_ = value
        End Set
    End Property

    Private Shared _iniData As New Hashtable
    Public Shared Property MyIniData() As Hashtable
        Get
            ' When the stored table is Nothing, a new empty Hashtable is returned but not stored.
            ' Callers therefore never receive Nothing, but entries added to that returned table
            ' are lost.
            If _iniData Is Nothing Then
                Return New Hashtable
            Else
                Return _iniData
            End If
        End Get
        Set(ByVal value As Hashtable)
            ' Assigning Nothing clears the stored table, after which the getter hands out fresh
            ' empty tables. Any other value is kept as the same reference the caller passed in.
            _iniData = Nothing
            If Not value Is Nothing Then
                _iniData = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain wrapper over _updDenYmdStart with no format or range check; any string, including
    ''' Nothing, is accepted, and MyUpdDenYmdEnd behaves the same.
    ''' </summary>
    Public Shared Property MyUpdDenYmdStart() As String
        Get
            Return _updDenYmdStart
        End Get
        Set(ByVal value As String)
            _updDenYmdStart = value
        End Set
    End Property

    Public Shared Property MyUpdDenYmdEnd() As String
        Get
            Return _updDenYmdEnd
        End Get
        Set(ByVal value As String)
            _updDenYmdEnd = value
        End Set
    End Property

End Class
