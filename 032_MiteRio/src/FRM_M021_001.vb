' Lets the user move the settle date of one year in the C02_HANB_NDO table and shows the history
' of such changes in a grid. On load, the form restores its window placement from the INI file,
' fills the old-settle-date combo with the company's settle dates (newest first), and reads
' M021_RIREKI into the grid. On F5, the user's two dates are converted into the shared
' MySetlDayOld/MySetlDayNew fields, validated, and confirmed. Then every year from the old date
' onward is recomputed into MyImportData, which goes through M021_Insert and then M021_Update.
' Finally the combo and grid are reloaded. On closing, the window state, size and location are
' written back to the INI file.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Public Class FRM_M021_001

    ''' <summary>
    ''' Column indexes of the five grid columns. SetSpreadHeader and SetSpreadData both use them,
    ''' and they must line up with the display columns CSTR_SPR_COL01 to CSTR_SPR_COL05 that
    ''' CreateDispDetailData adds.
    ''' </summary>
    Private Enum enmSprCol
        HenkoYmd = 0
        OldSetlYmd = 1
        NewSetlYmd = 2
        HenkoTantoNm = 3
        Bikou = 4
    End Enum
    ''' <summary>
    ''' Backing store for MyPgCommandLine. Its setter never puts Nothing here, so once set it keeps
    ''' its last non-null builder.
    ''' </summary>
    Private _commandLine As System.Text.StringBuilder                '外部パラメータ

    Private _readData As System.Collections.ArrayList                '取込項目(CSV列)
    Private _htbInfo As System.Collections.Hashtable                 '挿入項目Info
    Private _selectConv As String                                    '取込選択されている文字変換
    Private _importFileNm As String                                    '取込ファイル名
    ''' <summary>
    ''' Backing field for MyUpdInfoData. It holds the M021_CODE_CHANGE_TABLE rows read at the start
    ''' of an F5 run, and M021_Update receives them together with the import rows.
    ''' </summary>
    Private _masterChkData As DataTable                                   'マスター存在チェック用

    ''' <summary>
    ''' Rows built by MakeKessanYmdData, one for each year from the old settle date onward. The same
    ''' table is passed first to M021_Insert and then to M021_Update.
    ''' </summary>
    Private _importData As DataTable                                       '取込テーブルの設定値
    ''' <summary>
    ''' Old settle date after Com06_99toDD conversion, set at the start of each F5 run. ChkUnInput,
    ''' ChkInputRelation, the SQL of GetKessanChangeData and MakeKessanYmdData all read it, so it
    ''' must be assigned before any of them runs.
    ''' </summary>
    Private _oldSetlDay As String                                          '変更前決算日
    ''' <summary>
    ''' New settle date in the same converted form. ChkInputRelation compares it as a string against
    ''' yyyyMMdd values, and GetSetlDay returns it unchanged for the year that matches the old date.
    ''' </summary>
    Private _newSetlDay As String                                          '変更後決算日

    ''' <summary>
    ''' Display table for the history grid, made by CreateDispDetailData. Only SetSpreadData reads
    ''' it, through MyData.
    ''' </summary>
    Private _detailData As DataTable


#Region "プロパティ定義"

    '**********************************************************************
    '*  プロパティ名：MyPgCommandLine
    '*  　　機能：外部パラメータプロパティ
    '*    検証：
    '*    設計：2010/07/12
    '*  更新履歴：
    '*  MM/DD/YYYY Name   DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Property MyPgCommandLine() As System.Text.StringBuilder
        Get
            ' While no builder has been stored, each read returns a fresh builder that is not
            ' kept, so anything appended to it is lost.
            If _commandLine Is Nothing Then
                Return New System.Text.StringBuilder
            Else
                Return _commandLine
            End If
        End Get
        Set(ByVal value As System.Text.StringBuilder)
            ' Assigning Nothing is ignored, which is why setting this to Nothing in ClearDetail
            ' leaves the stored builder in place.
            If value Is Nothing Then
            Else
                _commandLine = value
            End If
        End Set
    End Property

    '**********************************************************************
    '*  プロパティ名：MyReadData
    '*  　　機能：取込項目(CSV列)プロパティ
    '*    検証：
    '*    設計：2010/07/12
    '*  更新履歴：
    '*  MM/DD/YYYY Name   DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Property MyReadData() As System.Collections.ArrayList
        Get
            Return _readData
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            _readData = value
        End Set
    End Property

    '**********************************************************************
    '*  プロパティ名：MyInsInfo
    '*  　　機能：挿入項目Infoプロパティ
    '*    検証：
    '*    設計：2010/07/12
    '*  更新履歴：
    '*  MM/DD/YYYY Name   DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Property MyInsInfo() As System.Collections.Hashtable
        Get
            Return _htbInfo
        End Get
        Set(ByVal value As System.Collections.Hashtable)
            _htbInfo = value
        End Set
    End Property

    '**********************************************************************
    '*  プロパティ名：MySelectConv
    '*  　　機能：取込選択されている文字変換プロパティ
    '*    検証：
    '*    設計：2010/07/12
    '*  更新履歴：
    '*  MM/DD/YYYY Name   DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Property MySelectConv() As String
        Get
            Return _selectConv
        End Get
        Set(ByVal value As String)
            _selectConv = value
        End Set
    End Property

    '**********************************************************************
    '*  プロパティ名：MyImportFileNm
    '*  　　機能：取込ファイル名プロパティ
    '*    検証：
    '*    設計：2010/07/12
    '*  更新履歴：
    '*  MM/DD/YYYY Name   DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Property MyImportFileNm() As String
        Get
            Return _importFileNm
        End Get
        Set(ByVal value As String)
            _importFileNm = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets _masterChkData, the conversion table info that GetUpdTableInfo loads before
    ''' validation.
    ''' </summary>
    Private Property MyUpdInfoData() As DataTable
        Get
            Return _masterChkData
        End Get
        Set(ByVal value As DataTable)
            _masterChkData = value
        End Set
    End Property

    Private Property MyImportData() As DataTable
        Get
            Return _importData
        End Get
        Set(ByVal value As DataTable)
            _importData = value
        End Set
    End Property

    Private Property MySetlDayOld() As String
        Get
            Return _oldSetlDay
        End Get
        Set(ByVal value As String)
            _oldSetlDay = value
        End Set
    End Property

    Private Property MySetlDayNew() As String
        Get
            Return _newSetlDay
        End Get
        Set(ByVal value As String)
            _newSetlDay = value
        End Set
    End Property


    Private Property MyData() As DataTable
        Get
            ' Returns a new empty table without storing it, so callers such as AcceptChanges and
            ' SetSpreadData never see Nothing.
            If _detailData Is Nothing Then
                Return New DataTable
            End If
            Return (_detailData)
        End Get
        Set(ByVal Value As DataTable)
            ' Clears the field first, so assigning Nothing leaves it empty and the getter falls
            ' back to a fresh table.
            Me._detailData = Nothing
            If Value Is Nothing Then
            Else
                Me._detailData = Value
            End If
        End Set
    End Property
#End Region

#Region "画面イベント"

    '**********************************************************************
    '*    機能：Load時の処理
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub FRM_M021_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Shortcut keys are registered before InitDisplay runs. If InitDisplay returns False, only
        ' this handler ends; the form itself is not closed here.
        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'フォーム初期化
            If InitDisplay.Equals(False) Then

                Exit Sub

            End If

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Sub

    '**********************************************************************
    '*    機能：FormClosing時の処理
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub FRM_M021_001_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' Each value is written as the integer text of the property. InitFormInfo reads the same
        ' five keys back, so key names and formats must stay in step between the two methods.
        Try
            'ステータス保存
            Call Com05_IniSet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_FORM_STATE, CStr(CInt(Me.WindowState)))
            'フォームサイズの保存
            Call Com05_IniSet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_FORM_WIDTH, CStr(CInt(Me.Width)))
            ' Width and height are saved even when the form is maximized. InitFormInfo only
            ' reapplies them when the saved state is neither maximized nor minimized.
            Call Com05_IniSet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_FORM_HIGHT, CStr(CInt(Me.Height)))
            'ロケーションの保存
            Call Com05_IniSet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_LOCATION_TOP, CStr(CInt(Me.Top)))
            Call Com05_IniSet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_LOCATION_LEFT, CStr(CInt(Me.Left)))

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        Finally
            ' Cleared in Finally, so it also happens when one of the INI writes throws.
            MyIniData = Nothing
        End Try

    End Sub

#End Region

#Region "10個の処理ボタンイベント処理"

    '**********************************************************************
    '*  機能：変換実行処理
    '*  　　機能：オーバーライドイベント定義
    '*    検証：
    '*    設計：
    '*  更新履歴：
    '*  MM/DD/YYYY Name   DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Protected Overrides Sub SubF5Syori()

        ' Builds the two-line confirmation text shown before any database change.
        Dim strFromCdMsg As New System.Text.StringBuilder
        Dim frmCom09_001 As FRM_COM09_001 = Nothing
        ' Run handler for the F5 button (ClearButton enables it). The order is fixed: convert the
        ' dates, load the conversion info, validate, confirm, build the year rows, insert, update,
        ' then reload the combo and grid. Each Exit Sub still passes through Finally, which closes
        ' the progress form and re-enables this form.
        Dim blnTransFlg As Boolean = False

        Try

            ' The form stays disabled with a wait cursor for the whole run. Finally undoes both on
            ' every exit path, including the early Exit Sub branches.
            MyBase.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Enabled = False

            '詳細項目クリア
            Call ClearDetail()

            '変更前・変更後決算日をデフォルトで設定
            MySetlDayOld = Com06_99toDD(ToReplaceSlash(cboSettlingDayOld.Text))
            ' Both dates pass through ToReplaceSlash and Com06_99toDD before anything else.
            ' ChkUnInput compares these converted values for equality, and GetKessanChangeData
            ' embeds MySetlDayOld in its SQL.
            MySetlDayNew = Com06_99toDD(ToReplaceSlash(txtSettlingDayNew.Text))

            'データ変換用テーブル構造を取得
            MyUpdInfoData = New DataTable
            ' Loaded before validation, so the M021_Update step later can use the same table.
            MyUpdInfoData = GetUpdTableInfo()

            '妥当性チェック
            If ChkOutputInput.Equals(False) Then

                ' ChkOutputInput has already shown its warning, so leaving is enough here.
                Exit Sub

            End If


            '変換実行の確認
            With strFromCdMsg

                .AppendFormat(CMSG_Q_HENKAN_01 + vbNewLine)
                .AppendFormat(CMSG_Q_HENKAN_02)

            End With

            ' Any answer other than Yes stops the run before the progress form exists or any data
            ' is written.
            If MessageBox.Show(strFromCdMsg.ToString, CSTR_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question).Equals(DialogResult.Yes) = False Then

                Exit Sub

            End If

            '進行状況管理フォームの表示
            'プログレスバー表示
            frmCom09_001 = New FRM_COM09_001(Me, True, New String() {CSTR_COM09_001_TITLE})

            MyImportData = New DataTable
            MyImportData = MakeKessanYmdData()

            ' MakeKessanYmdData returns Nothing when row building throws or the monthly dates
            ' cannot be computed. The error has already been reported through SetExceptionMsg, so
            ' the run stops before any insert.
            If MyImportData Is Nothing Then
                Exit Sub

            End If

            ' Progress step 1 of 4. A cancel seen here stops the run before the insert.
            If Not SetProgress(frmCom09_001, 1) Then Exit Sub

            'DELETE～INSERT処理
            Dim objInsert As M021_Insert _
                = New M021_Insert(MyImportData)

            '実行
            If objInsert.ExecuteInsert.Equals(False) Then
                MessageBox.Show(objInsert.GetMSG, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End If

            objInsert = Nothing

            ' Progress step 2. A cancel seen here comes after the insert has already run, and only
            ' the update is skipped.
            If Not SetProgress(frmCom09_001, 2) Then Exit Sub

            'UPDATE処理
            Dim objupdate As M021_Update _
                = New M021_Update(MyImportData, MyUpdInfoData)

            '実行
            If objupdate.ExecuteUpdate.Equals(False) Then
                MessageBox.Show(objupdate.GetMSG, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End If

            objupdate = Nothing

            ' Steps 3 and 4 ignore the cancel result, so the refresh always continues once the
            ' update has succeeded.
            SetProgress(frmCom09_001, 3)

            '販売年度(こちら)の更新
            InitCombo()
            ClearDetailSpread()

            '明細部取得方法の整理
            If GetHeaderData.Equals(False) Then

                Exit Sub

            End If

            If SetDetail.Equals(False) Then

                Exit Sub

            End If


            SetProgress(frmCom09_001, 4)

            '実行OKで終了。
            frmCom09_001.Close()
            frmCom09_001.Dispose()
            frmCom09_001.TopMost = False
            frmCom09_001 = Nothing
            ' Setting TopMost to True and then back to False brings this form to the front after
            ' the progress form goes away, without keeping it pinned above other windows.
            Me.TopMost = True
            Me.TopMost = False

            MessageBox.Show(CMSG_I_UPD_END, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation, New System.Diagnostics.StackTrace().GetFrame(1))
        Finally

            ' Reached on every path, including early exits and exceptions, so the progress form
            ' never outlives the run.
            If frmCom09_001 Is Nothing Then

            Else

                frmCom09_001.Close()
                frmCom09_001.Dispose()
                frmCom09_001 = Nothing

            End If

            Me.TopMost = True
            Me.TopMost = False

            MyBase.Cursor = System.Windows.Forms.Cursors.Default
            Me.Enabled = True

        End Try

    End Sub
#End Region

#Region "初期化"

    '**********************************************************************
    '*    Function Name：InitDisplay
    '*    機能：フォーム表示時の初期処理
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/05
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function InitDisplay() As Boolean

        ' Startup sequence. It registers the active program, initializes the shared environment,
        ' reads the caller's window handle, restores placement, clears and fills the controls, and
        ' then loads the history grid. It returns False when registration or initialization fails,
        ' or when the history cannot be read or shown. An exception is reported and the method
        ' still reaches the final Return True.
        Dim intRet As Integer = 0
        Dim strErrMsg As String = String.Empty

        Try

            'スプラッシュ画面表示
            intRet = FK01_UpdateActivePG(ProgramId, Handle, strErrMsg)
            ' A result below CINT_RET_EXIST ends startup without a message of its own.
            If intRet < CINT_RET_EXIST Then

                Return False

            End If

            '初期処理
            intRet = FK01_Initialize(True, strErrMsg)

            ' Only an exact CINT_RET_EXIST counts as success. Any other value shows the error text
            ' returned by the call.
            If (intRet.Equals(CINT_RET_EXIST)) = False Then

                MessageBox.Show(strErrMsg, _
                                     CSTR_MSGBOX_TITLE, _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation)

                Return False

            End If

            '外部パラメータのウィンドウハンドルを保持
            If PgParam.Length > 2 Then

                ' The length check of more than two entries comes before indexing PgParam with
                ' CINT_PARAM_WIN_HANDLE, and a missing entry leaves MyWinHandle unchanged.
                If PgParam(CINT_PARAM_WIN_HANDLE) IsNot Nothing Then
                    '呼び出し元のウィンドウハンドル設定
                    MyWinHandle = CInt(PgParam(CINT_PARAM_WIN_HANDLE))
                End If

            End If

            '初期処理
            Call InitFormInfo()

            '項目初期化
            Call ClearHeader()
            ' Placement is restored first, then the header, combo, run state, grid and buttons are
            ' reset. GetHeaderData must run before SetDetail because SetDetail reads the MyData
            ' that GetHeaderData fills.
            Call InitCombo()
            Call ClearDetail()
            Call ClearDetailSpread()
            Call ClearButton()

            ''-----明細部データソース取得----'

            '明細部取得方法の整理
            If GetHeaderData.Equals(False) Then

                ' Exit Function returns the default False. This happens when the history query
                ' fails or returns no rows, and the grid is then never made visible.
                Exit Function

            End If

            If SetDetail.Equals(False) Then

                Exit Function

            End If

            'Spread設定
            spdBody.Visible = True


        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

        Return True

    End Function

    '**********************************************************************
    '*    Function Name：ClearHeader
    '*    機能：ヘッダーの値を初期化
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub ClearHeader()

        Try

            ' The combo and the new-date box are emptied, and the remark box gets its default
            ' text, so ChkUnInput sees the remark as filled unless the user clears it.
            cboSettlingDayOld.Text = String.Empty
            txtSettlingDayNew.Text = String.Empty
            txtBikou.Text = CSTR_INIT_BIKOU

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Sub

    '**********************************************************************
    '*    Function Name：InitCombo
    '*    機能：販売年度リストの初期化
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub InitCombo()

        ' Fills the old-settle-date combo from GetHanbaiNendoData(False): no blank first entry,
        ' dates in slash form, newest first. ChkInputRelation depends on that descending order,
        ' because it treats the item after the selection as the previous year.
        Dim dtHanbaiNendoMst As DataTable = New DataTable
        Dim drSettlingDay As DataRow = Nothing

        Try

            dtHanbaiNendoMst = GetHanbaiNendoData(False)
            cboSettlingDayOld.Items.Clear()
            For i As Integer = 0 To dtHanbaiNendoMst.Rows.Count - 1
                ' Only the ITEM text is added. The CD column is not used by the combo.
                cboSettlingDayOld.AddList(dtHanbaiNendoMst.Rows(i)("ITEM").ToString, "")
            Next

            '呼び出し元の決算日を初期表示
            If PgParam.Length > CINT_PARAM_SETTLING_DAY AndAlso PgParam(CINT_PARAM_SETTLING_DAY) IsNot Nothing Then
                ' When the caller passed a settle date in PgParam at CINT_PARAM_SETTLING_DAY, it
                ' is shown in slash form as the initial selection. Otherwise the combo text stays
                ' as it was.
                cboSettlingDayOld.Text = ToYMDFormat(CStr(PgParam(CINT_PARAM_SETTLING_DAY)), FORMAT_DATE_TYPE.SLASH_YMD)
            End If



        Catch ex As Exception

            ' If GetHanbaiNendoData returns Nothing, reading its Rows throws, and the error is
            ' reported here with the combo left empty.
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation, New System.Diagnostics.StackTrace().GetFrame(0))

        End Try

    End Sub

    '**********************************************************************
    '*    Function Name：ClearDetail
    '*    機能：明細部データテーブルの初期化
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/08
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub ClearDetail()

        Try


            ' Resets the per-run fields. MyPgCommandLine keeps its builder because its setter
            ' ignores Nothing.
            MyInsInfo = Nothing
            MyReadData = Nothing
            MyPgCommandLine = Nothing
            MySelectConv = String.Empty
            MyImportFileNm = String.Empty
            MyUpdInfoData = Nothing
            MyImportData = Nothing
            MySetlDayOld = String.Empty
            MySetlDayNew = String.Empty

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Sub

    '**********************************************************************
    '*    Function Name：ClearDetailSpread
    '*    機能：Spreadの初期化
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/09
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub ClearDetailSpread()


        Try

            '明細部初期化
            MyData = Nothing
            ' Unbinds the grid and drops all rows. SetSpreadData later fills cells one by one with
            ' SetValue rather than through data binding.
            spdBody.DataSource = Nothing
            spdBody.ActiveSheet.RowCount = 0

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))

        End Try

    End Sub

    '**********************************************************************
    '*    Function Name：ClearButton
    '*    機能：ボタンの初期化
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/09
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub ClearButton()

        Try

            ' Only F5 (the run in SubF5Syori) and F12 are set to CanUse. F6 to F11 are all set to
            ' OutOfUse.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse)

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Sub

    '**********************************************************************
    '*    Function Name：InitFormInfo
    '*    機能：初期情報の取得(WindowSize、位置)
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub InitFormInfo()


        '初期情報を取得
        Dim intRet As Integer = 0
        ' One variable receives each INI value in turn, so every read is checked for
        ' CINT_RET_EXIST and non-empty text before it is used.
        Dim strState As String = String.Empty

        Try

            'ステータス
            intRet = Com05_IniGet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_FORM_STATE, strState)

            ' The saved state is the integer form of FormWindowState. For example, a saved "2"
            ' equals Maximized and only maximizes the form, a saved "1" (Minimized) applies
            ' nothing, and "0" restores width, height, top and left.
            If intRet.Equals(CINT_RET_EXIST) AndAlso Not strState.Equals(String.Empty) Then

                '最大化
                If CDbl(strState).Equals(CDbl(FormWindowState.Maximized)) Then
                    Me.WindowState = FormWindowState.Maximized

                    '最小化はデフォルト動作
                ElseIf CDbl(strState).Equals(CDbl(FormWindowState.Minimized)) Then
                Else

                    'フォームサイズを取得
                    intRet = Com05_IniGet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_FORM_WIDTH, strState)
                    If intRet.Equals(CINT_RET_EXIST) AndAlso Not strState.Equals(String.Empty) Then
                        ' CInt throws on text that is not a number. The Catch below then reports
                        ' it, and the remaining placement values are skipped.
                        Me.Width = CInt(strState)
                    End If
                    intRet = Com05_IniGet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_FORM_HIGHT, strState)
                    If intRet.Equals(CINT_RET_EXIST) AndAlso Not strState.Equals(String.Empty) Then
                        Me.Height = CInt(strState)
                    End If

                    'ロケーション
                    intRet = Com05_IniGet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_LOCATION_TOP, strState)
                    If intRet.Equals(CINT_RET_EXIST) AndAlso Not strState.Equals(String.Empty) Then
                        Me.Top = CInt(strState)
                    End If
                    intRet = Com05_IniGet(IniFilePath, M021_Const.CSTR_INI_KEY_SECTION_FRM, M021_Const.CSTR_INI_KEY_LOCATION_LEFT, strState)
                    If intRet.Equals(CINT_RET_EXIST) AndAlso Not strState.Equals(String.Empty) Then
                        Me.Left = CInt(strState)
                    End If

                End If
            End If

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Sub
#End Region

#Region "データ取得"

    '**********************************************************************
    '*    Function Name：GetData
    '*    機能：取得用Get関数
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetData(ByVal strSql As String) As DataTable

        ' Runs a query through MyDbManager and returns its first table. It returns Nothing when
        ' the adapter result is not Ok, and also when no rows come back, after showing
        ' CMSG_I_NO_DATA. When an exception is caught, the empty table created above is returned
        ' instead.
        Dim objDs As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        Try

            If MyDbManager.ExecuteAdapter(strSql, objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                Return Nothing
            End If

            dt = objDs.Tables(0)

            If dt.Rows.Count.Equals(0) Then
                MessageBox.Show(CMSG_I_NO_DATA, CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

        Return dt

    End Function

    '**********************************************************************
    '*    Function Name：GetHeaderData
    '*    機能：変更履歴データの取得
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetHeaderData() As Boolean

        Dim dt As DataTable = New DataTable

        Try

            ' Reads the history through SQL_GetHeaderData and turns it into the display table. A
            ' failed or empty read returns False, which stops both startup and the refresh after
            ' F5 before SetDetail runs.
            dt = GetData(SQL_GetHeaderData())
            If dt Is Nothing OrElse dt.Rows.Count.Equals(0) Then
                Return False
            End If

            MyData = CreateDispDetailData(dt)
            ' Marks every row as unchanged, so the display table does not carry the Added state
            ' from its building.
            MyData.AcceptChanges()

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

        Return True

    End Function

    '**********************************************************************
    '*    Function Name：CreateDispDetailData
    '*    機能：表示用に詳細のデータを作成
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function CreateDispDetailData(ByVal dt As DataTable) As DataTable

        ' Works on a copy so the queried table is left as read. The five display columns are added
        ' as strings and then filled row by row.
        Dim dtWk As New DataTable '作成した抽出用データテーブル

        dtWk = dt.Copy

        Try

            With dtWk

                '表示用に列を追加
                .Columns.Add(CSTR_SPR_COL01, GetType(String))
                .Columns.Add(CSTR_SPR_COL02, GetType(String))
                .Columns.Add(CSTR_SPR_COL03, GetType(String))
                .Columns.Add(CSTR_SPR_COL04, GetType(String))
                .Columns.Add(CSTR_SPR_COL05, GetType(String))

            End With

            For Each drWk As DataRow In dtWk.Rows

                Call EditDetailString(drWk)

            Next

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

        Return dtWk

    End Function

    '**********************************************************************
    '*    Function Name：EditDetailString
    '*    機能：Spreadに設定する詳細のデータを設定
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub EditDetailString(ByRef dr As DataRow)

        With MyData

            Try

                '行タイトル部を設定
                With dr

                    ' Formats the update timestamp with seconds, in the form yyyy/MM/dd HH:mm:ss.
                    ' CDate throws on a null UPD_YMD, and that error is reported by the Catch
                    ' below.
                    .Item(CSTR_SPR_COL01) = _
                        ConvertNullToStrEmpty(CDate(.Item("UPD_YMD")).ToString("yyyy/MM/dd HH:mm:ss"))

                    ' Both settle dates are turned into slash year-month-day text through
                    ' ToYMDFormat.
                    .Item(CSTR_SPR_COL02) = _
                        ToYMDFormat(ConvertNullToStrEmpty(.Item("OLD_SETL_YMD").ToString), FORMAT_DATE_TYPE.SLASH_YMD)

                    .Item(CSTR_SPR_COL03) = _
                        ToYMDFormat(ConvertNullToStrEmpty(.Item("NEW_SETL_YMD").ToString), FORMAT_DATE_TYPE.SLASH_YMD)

                    ' TAN_RM comes from a left outer join, so it is null when no staff row
                    ' matches. The raw value goes to ConvertNullToStrEmpty for that reason.
                    .Item(CSTR_SPR_COL04) = _
                        ConvertNullToStrEmpty(.Item("TAN_RM"))

                    .Item(CSTR_SPR_COL05) = _
                        ConvertNullToStrEmpty(.Item("BIKOU").ToString)

                End With

            Catch ex As Exception

                SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                         MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
            End Try

        End With

    End Sub

    '**********************************************************************
    '*    Function Name：SetDetail
    '*    機能：Spreadにデータを設定
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/09
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SetDetail() As Boolean

        ' Rebuilds the grid: rows are emptied, five columns are set, headers are applied, the data
        ' is copied in, and resizing is locked. It returns False when SetSpreadData fails. After a
        ' caught exception it falls to the end and returns the default False.
        Dim blnRet As Boolean = False

        Try

            '明細部(Spread)にデータを設定

            '行数

            spdBody.ActiveSheet.RowCount = 0
            ' Five matches the number of enmSprCol members and display columns.
            spdBody.ActiveSheet.ColumnCount = 5
            spdBody.HorizontalScrollBarPolicy = ScrollBarPolicy.AsNeeded
            spdBody.VerticalScrollBarPolicy = ScrollBarPolicy.AsNeeded

            'Spreadのヘッダー設定
            Call SetSpreadHeader()

            blnRet = SetSpreadData()
            If blnRet.Equals(False) Then

                Return (False)

            End If

            With spdBody.ActiveSheet

                '行・列のサイズ変更を不可にする
                .Columns.Default.Resizable = False
                .Rows.Default.Resizable = False
                ' Normal mode with locked text columns lets the user select cells but not edit
                ' them, and the row header is hidden.
                .OperationMode = OperationMode.Normal
                .RowHeader.Visible = False

            End With

            Return (True)

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Function

    '**********************************************************************
    '*    Function Name：SetSpreadHeader
    '*    機能：Spreadのヘッダー部を設定
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/07
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Sub SetSpreadHeader()

        Try

            With spdBody.ActiveSheet

                '変更日
                With .Columns(enmSprCol.HenkoYmd)

                    ' Each column gets its own text cell type. All columns are locked, the change
                    ' date is centered, and the other four are left aligned.
                    Dim type0 As New CellType.TextCellType
                    .Label = "変更日"
                    .CellType = type0
                    .HorizontalAlignment = CellHorizontalAlignment.Center
                    .VerticalAlignment = CellVerticalAlignment.Center
                    .Locked = True

                End With

                '旧決算年月日
                With .Columns(enmSprCol.OldSetlYmd)

                    Dim type1 As New CellType.TextCellType
                    .Label = "旧決算年月日"
                    .CellType = type1
                    .HorizontalAlignment = CellHorizontalAlignment.Left
                    .VerticalAlignment = CellVerticalAlignment.Center
                    .Locked = True

                End With

                '新決算年月日
                With .Columns(enmSprCol.NewSetlYmd)

                    Dim type2 As New CellType.TextCellType
                    .Label = "新決算年月日"
                    .CellType = type2
                    .HorizontalAlignment = CellHorizontalAlignment.Left
                    .VerticalAlignment = CellVerticalAlignment.Center
                    .Locked = True

                End With

                '変更者
                With .Columns(enmSprCol.HenkoTantoNm)

                    Dim type3 As New CellType.TextCellType
                    .Label = "変更者"
                    .CellType = type3
                    .HorizontalAlignment = CellHorizontalAlignment.Left
                    .VerticalAlignment = CellVerticalAlignment.Center
                    .Locked = True

                End With

                '備考
                With .Columns(enmSprCol.Bikou)

                    Dim type4 As New CellType.TextCellType
                    .Label = "備考"
                    .CellType = type4
                    .HorizontalAlignment = CellHorizontalAlignment.Left
                    .VerticalAlignment = CellVerticalAlignment.Center
                    .Locked = True

                End With

            End With

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

    End Sub

    '**********************************************************************
    '*    Function Name：SetSpreadData
    '*    機能：Spreadのデータ部を設定
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/08
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SetSpreadData() As Boolean

        With MyData

            Dim intRowIdx As Integer

            Try

                With spdBody.ActiveSheet

                    ' Sizes the sheet to the display table and copies the five display columns
                    ' cell by cell, converting each to text. An empty MyData gives zero rows and
                    ' still returns True.
                    .RowCount = MyData.Rows.Count

                    For intRowIdx = 0 To MyData.Rows.Count - 1

                        '変更年月日
                        .SetValue(intRowIdx, enmSprCol.HenkoYmd, MyData.Rows(intRowIdx).Item(CSTR_SPR_COL01).ToString)

                        '旧決算年月日
                        .SetValue(intRowIdx, enmSprCol.OldSetlYmd, MyData.Rows(intRowIdx).Item(CSTR_SPR_COL02).ToString)

                        '新決算年月日
                        .SetValue(intRowIdx, enmSprCol.NewSetlYmd, MyData.Rows(intRowIdx).Item(CSTR_SPR_COL03).ToString)

                        '変更者
                        .SetValue(intRowIdx, enmSprCol.HenkoTantoNm, MyData.Rows(intRowIdx).Item(CSTR_SPR_COL04).ToString)

                        '備考
                        .SetValue(intRowIdx, enmSprCol.Bikou, MyData.Rows(intRowIdx).Item(CSTR_SPR_COL05).ToString)

                    Next

                End With

                Return (True)

            Catch ex As Exception

                ' After a caught exception the function reaches its end and returns the default
                ' False.
                SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                         MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
            End Try
        End With

    End Function

    '**********************************************************************
    '*    Function Name：SetMakeChkMsg
    '*    機能：チェックメッセージを設定
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/08
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SetMakeChkMsg(ByVal strErrNo As String, ByVal strCdNm As String) As String

        ' The message constant serves as the format string, with strCdNm in place of {0}. A
        ' constant without a placeholder comes back unchanged.
        Dim strMsg As New System.Text.StringBuilder

        With strMsg

            .AppendFormat(strErrNo, strCdNm)

        End With

        Return (strMsg.ToString)

    End Function

#End Region

#Region "処理前 整合性チェック"

    ''' <summary>
    ''' Runs the input checks first and the date-range checks only when those pass. The first
    ''' non-empty message is shown as a warning and False is returned, which stops SubF5Syori before
    ''' confirmation. An exception also returns False.
    ''' </summary>
    Private Function ChkOutputInput() As Boolean

        Dim strOutPutMsg As String = String.Empty

        Try

            '未入力チェック
            Call ChkUnInput(strOutPutMsg)

            If strOutPutMsg.Equals(String.Empty) = False Then

                MessageBox.Show(strOutPutMsg, CSTR_MSGBOX_TITLE, _
                                         MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return (False)

            End If

            Call ChkInputRelation(strOutPutMsg)

            If strOutPutMsg.Equals(String.Empty) = False Then

                MessageBox.Show(strOutPutMsg, CSTR_MSGBOX_TITLE, _
                                         MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return (False)

            End If


        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
            Return (False)
        End Try

        Return (True)

    End Function

    ''' <summary>
    ''' Sets OutMsg for the first failing rule only and moves focus to that control. The order is:
    ''' old date empty, new date empty, converted old equals converted new, remark empty. The
    ''' equality test reads MySetlDayOld and MySetlDayNew, so SubF5Syori must set them before
    ''' validation.
    ''' </summary>
    Private Sub ChkUnInput(ByRef OutMsg As String)

        Dim strWorkMsg As New System.Text.StringBuilder

        Try

            '選択設定された決算年月日チェック
            If cboSettlingDayOld.Text.Trim.Equals(String.Empty) Then

                OutMsg = SetMakeChkMsg(M021_Const.CMSG_W_CHK_OLD_NULL, "決算年月日")
                cboSettlingDayOld.Focus()
                Exit Sub

            ElseIf txtSettlingDayNew.Text.Trim.Equals(String.Empty) Then

                OutMsg = SetMakeChkMsg(M021_Const.CMSG_W_CHK_NEW_NULL, "決算年月日")
                txtSettlingDayNew.Focus()
                Exit Sub

            ElseIf MySetlDayOld.Equals(MySetlDayNew) Then

                OutMsg = M021_Const.CMSG_W_CHK_SAME_CD
                txtSettlingDayNew.Focus()
                Exit Sub

            ElseIf txtBikou.Text.Trim.Equals(String.Empty) Then

                OutMsg = M021_Const.CMSG_W_CHK_BIKOU_NULL
                txtBikou.Focus()
                Exit Sub

            End If

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

    End Sub

    ''' <summary>
    ''' Applies two rules to the dates. The first flags choosing the company's earliest settle date.
    ''' The second requires the new date to lie after the settle date of the item below the
    ''' selection and no later than one year after it. The range test needs a next item, so it is
    ''' skipped for the last, earliest combo entry, and for that entry the first message stays. For
    ''' other entries a range error replaces it.
    ''' </summary>
    Private Sub ChkInputRelation(ByRef OutMsg As String)

        Dim strWorkMsg As New System.Text.StringBuilder
        Dim objKessanYmdInfo As DataTable
        Dim intSelectIdx As Integer
        Dim strOldPrevYmd As String = String.Empty
        Dim strOldAfterYmd As String = String.Empty
        Dim strInitKessanYmd As String = String.Empty

        Try

            '決算年月日が一番最後の場合のみエラーにする
            objKessanYmdInfo = GetInitKessanData()

            ' Compares the earliest settle date for the company with the converted old date. A
            ' match sets the message but does not leave, so the range check can still run.
            If Com06_99toDD(GetInitKessanData.Rows(0)("MIN_SETL_YMD").ToString).Equals(MySetlDayOld) Then

                OutMsg = M021_Const.CMSG_W_CHK_INIT_SETL

            End If

            intSelectIdx = cboSettlingDayOld.SelectedIndex

            ' Because the combo is sorted newest first, the item at index + 1 is the year just
            ' before the selected one. For example, if that item is March 31 of year N, the new
            ' date must be after it and on or before March 31 of year N+1.
            If cboSettlingDayOld.Items.Count > intSelectIdx + 1 Then

                '変更前に選択されていた決算日の前年決算情報を取得
                strOldPrevYmd = Com06_99toDD(ToReplaceSlash(cboSettlingDayOld.Items(intSelectIdx + 1).Text.ToString))

                objKessanYmdInfo = GetPrevKessanData(strOldPrevYmd)

                '前年決算年月日の１年後
                strOldAfterYmd = CDate(ToYMDFormat(Com06_99toDD(ToReplaceSlash(cboSettlingDayOld.Items(intSelectIdx + 1).Text.ToString)), FORMAT_DATE_TYPE.SLASH_YMD)).AddYears(1).ToString("yyyyMMdd")

                '新決算年月日が前年決算年月日の翌日～１年後の範囲外ならエラー
                If Not (MySetlDayNew > strOldPrevYmd And MySetlDayNew <= strOldAfterYmd) Then

                    '先頭の決算年月日で、新決算年月日が旧決算年月日以前の場合
                    If intSelectIdx.Equals(0) And MySetlDayNew <= MySetlDayOld Then

                        OutMsg = M021_Const.CMSG_W_CHK_NEW_SETL
                        Exit Sub

                    Else

                        OutMsg = M021_Const.CMSG_W_CHK_EDIT_SETL
                        Exit Sub

                    End If

                End If

            End If

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

    End Sub

#End Region

#Region "処理中メソッド"

    '**********************************************************************
    '*    Function Name：SetProgress
    '*    機能：プログレスバーのフォーム(FRM_COM09_001)を表示
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/14
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SetProgress(ByRef frmCom09_001 As FRM_COM09_001, ByVal intCnt As Integer) As Boolean

        ' Shows step intCnt of a fixed four, then lets pending window messages run so a Cancel
        ' click on the progress form can register. It returns False after a stop message when
        ' cancel was clicked.
        frmCom09_001.ShowProgress(0, intCnt, 4)
        System.Windows.Forms.Application.DoEvents()

        If frmCom09_001.CancelClicked.Equals(True) Then

            MessageBox.Show(CMSG_W_STOP_OUTPUT, CSTR_MSGBOX_TITLE, _
                                     MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return (False)

        End If

        Return (True)

    End Function

    '**********************************************************************
    '*    Function Name：GetCdCnt
    '*    機能：販売年度マスタの存在チェック
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/14
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetCdCnt(ByVal strCd As String) As Integer

        ' Counts the rows for the given settle date through SQL_SELECT_CD_CNT and returns the CNT
        ' value of the first row.
        Dim objDs As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        Try

            If MyDbManager.ExecuteAdapter(SQL_SELECT_CD_CNT(strCd), objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                Return Nothing
            End If

            dt = objDs.Tables(0)

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return CInt(dt.Rows(0)("CNT"))

    End Function

    '**********************************************************************
    '*    Function Name：GetUpdTableInfo
    '*    機能：データ変換用テーブル構造を取得
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/15
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetUpdTableInfo() As DataTable

        ' Reads every row of the conversion table built by SQL_UPD_TABLE_INFO. It returns Nothing
        ' when the adapter result is not Ok.
        Dim objDs As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        Try

            If MyDbManager.ExecuteAdapter(SQL_UPD_TABLE_INFO(), objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                Return Nothing
            End If

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return objDs.Tables(0)

    End Function

    ''' <summary>
    ''' Builds one row for each fiscal year from the selected year onward. Each row holds the old
    ''' and new settle dates, the accounting period, twelve monthly closing dates and the remark.
    ''' Returns Nothing when a monthly calculation yields no dates or a row cannot be built.
    ''' </summary>
    Private Function MakeKessanYmdData() As DataTable

        Dim drWk As DataRow
        Dim dtWk As New DataTable
        Dim intRowCnt As Integer = 0
        Dim blnAcSetlSameFlg As Boolean
        Dim blnAgoSetlSameFlg As Boolean
        Dim strAcYmd As String = String.Empty
        Dim strSetlYmd As String = String.Empty
        Dim dtSettlingDay As DataTable

        ' Two flags track where the loop is relative to the selected year. blnAcSetlSameFlg is on
        ' for the row whose SETL_YMD equals the old date. blnAgoSetlSameFlg is on for the row
        ' right after it. strSetlYmd and strAcYmd carry the previous row's computed values into
        ' the next row.
        blnAgoSetlSameFlg = False
        blnAcSetlSameFlg = False

        Try

            '一括変更対象の販売年度マスタを取得
            dtSettlingDay = GetKessanChangeData()


            With dtWk

                .Columns.Add("OLD_SETL_YMD", GetType(String))
                .Columns.Add("NEW_SETL_YMD", GetType(String))
                .Columns.Add("AC_FROM_YMD", GetType(String))
                .Columns.Add("AC_TO_YMD", GetType(String))
                .Columns.Add("GETUJI_01", GetType(String))
                .Columns.Add("GETUJI_02", GetType(String))
                .Columns.Add("GETUJI_03", GetType(String))
                .Columns.Add("GETUJI_04", GetType(String))
                .Columns.Add("GETUJI_05", GetType(String))
                .Columns.Add("GETUJI_06", GetType(String))
                .Columns.Add("GETUJI_07", GetType(String))
                .Columns.Add("GETUJI_08", GetType(String))
                .Columns.Add("GETUJI_09", GetType(String))
                .Columns.Add("GETUJI_10", GetType(String))
                .Columns.Add("GETUJI_11", GetType(String))
                .Columns.Add("GETUJI_12", GetType(String))
                .Columns.Add("BIKOU", GetType(String))

            End With

            For intRowCnt = 0 To dtSettlingDay.Rows.Count - 1

                drWk = dtWk.NewRow

                '変更前決算年月日=決算年月日
                If MySetlDayOld.Equals(Com06_99toDD(dtSettlingDay.Rows(intRowCnt)("SETL_YMD").ToString)) Then

                    '選択された決算日と同じ日を見つけたらフラグをONにする
                    blnAcSetlSameFlg = True

                Else

                    '直前の行が選択された決算年月日の場合、会計期間の開始日は計算した決算年月日の翌日にする
                    If blnAcSetlSameFlg.Equals(True) Then
                        blnAgoSetlSameFlg = True
                    Else
                        blnAgoSetlSameFlg = False
                    End If

                    blnAcSetlSameFlg = False

                End If

                '会計期間開始日取得
                strAcYmd = GetAcStart(blnAcSetlSameFlg, blnAgoSetlSameFlg, strSetlYmd, dtSettlingDay.Rows(intRowCnt)("FROM_YMD").ToString, strAcYmd)
                ' GetAcStart runs before GetSetlDay on purpose, so it sees the previous row's
                ' settle date. Example: old date March 31 of year N, new date September 30 of year
                ' N. The first row keeps its stored FROM_YMD and ends on September 30 of N. The
                ' next row starts October 1 of N and ends September 30 of N+1. The third starts
                ' October 1 of N+1 and ends September 30 of N+2.
                strSetlYmd = GetSetlDay(blnAcSetlSameFlg, strSetlYmd)

                '変更前決算年月日
                drWk("OLD_SETL_YMD") = ConvertNullToStrEmpty(dtSettlingDay.Rows(intRowCnt)("SETL_YMD").ToString)

                '変更後決算年月日
                '表示に戻す
                drWk("NEW_SETL_YMD") = Com06_DDto99(strSetlYmd)

                '会計期間開始日
                drWk("AC_FROM_YMD") = strAcYmd

                '会計期間終了日
                drWk("AC_TO_YMD") = GetAcEnd(strSetlYmd)

                '月次締日取得
                Dim arGetuji As System.Collections.ArrayList
                ' Computes the twelve monthly closing dates from the new settle date and the
                ' period start.
                arGetuji = GetGetujiDate(strSetlYmd, strAcYmd, strSetlYmd)

                ' A count of zero happens only when the calculation throws, since otherwise all
                ' twelve slots are copied. The whole build is then abandoned, and no partial table
                ' reaches the insert.
                If arGetuji.Count.Equals(0) Then

                    Return Nothing

                End If

                drWk("GETUJI_01") = arGetuji(0).ToString
                drWk("GETUJI_02") = arGetuji(1).ToString
                drWk("GETUJI_03") = arGetuji(2).ToString
                drWk("GETUJI_04") = arGetuji(3).ToString
                drWk("GETUJI_05") = arGetuji(4).ToString
                drWk("GETUJI_06") = arGetuji(5).ToString
                drWk("GETUJI_07") = arGetuji(6).ToString
                drWk("GETUJI_08") = arGetuji(7).ToString
                drWk("GETUJI_09") = arGetuji(8).ToString
                drWk("GETUJI_10") = arGetuji(9).ToString
                drWk("GETUJI_11") = arGetuji(10).ToString
                drWk("GETUJI_12") = arGetuji(11).ToString

                '備考
                drWk("BIKOU") = txtBikou.Text.Trim

                dtWk.Rows.Add(drWk)

            Next

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
            Return Nothing
        End Try

        Return dtWk

    End Function

    ''' <summary>
    ''' Calls FK01_CalcNenkanMonSimYmd with the settle date in Com06_DDto99 form and the period
    ''' start, letting it fill a twelve-slot array. The slots are then copied into a list in order.
    ''' An exception leaves the list empty, which MakeKessanYmdData treats as failure.
    ''' </summary>
    Private Function GetGetujiDate(ByVal strSetlYmd As String, ByVal strAcStart As String, ByVal strAcEnd As String) As System.Collections.ArrayList

        Dim tmpGetujiMatrixList As String = String.Empty
        Dim wstrGetuji(11) As String
        Dim getujiData As New System.Collections.ArrayList
        Dim i As Integer

        Try

            FK01_CalcNenkanMonSimYmd(Com06_DDto99(strSetlYmd), strAcStart, wstrGetuji, tmpGetujiMatrixList)
            For i = 0 To wstrGetuji.Length - 1
                getujiData.Add(wstrGetuji(i))

            Next

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return getujiData

    End Function

    ''' <summary>
    ''' For the matching year it returns the user's new date. For any later year it returns the
    ''' previous computed settle date plus one year, as yyyyMMdd. AddYears turns February 29 into
    ''' February 28 in a non-leap year. An exception gives an empty string.
    ''' </summary>
    Private Function GetSetlDay(ByVal blnYmdSameFlg As Boolean, ByVal strCalcSetlDay As String) As String


        Try

            If blnYmdSameFlg.Equals(True) Then

                Return MySetlDayNew

            Else
                Return CDate(ToYMDFormat(strCalcSetlDay, FORMAT_DATE_TYPE.SLASH_YMD)).AddYears(1).ToString("yyyyMMdd")

            End If

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' Three cases. The matching year keeps its stored FROM_YMD. The year right after it starts the
    ''' day after the previous computed settle date. Any later year starts one year after the
    ''' previous start. An exception leaves the empty string.
    ''' </summary>
    Private Function GetAcStart(ByVal blnYmdSameFlg As Boolean, ByVal blnCalcFlg As Boolean, ByVal strCalcSetlDay As String, ByVal strDbOldAcDay As String, ByVal strAcYmd As String) As String

        Dim retAcYmd As String = String.Empty

        Try

            If blnYmdSameFlg.Equals(True) Then
                Return strDbOldAcDay

            Else

                If blnCalcFlg.Equals(True) Then
                    retAcYmd = CDate(ToYMDFormat(strCalcSetlDay, FORMAT_DATE_TYPE.SLASH_YMD)).AddDays(1).ToString("yyyyMMdd")
                Else
                    retAcYmd = CDate(ToYMDFormat(ToReplaceSlash(strAcYmd), FORMAT_DATE_TYPE.SLASH_YMD)).AddYears(1).ToString("yyyyMMdd")
                End If

            End If

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return retAcYmd

    End Function

    Private Function GetAcEnd(ByVal strCalcSetlDay As String) As String

        ' The accounting period ends on the computed settle date itself.
        Return strCalcSetlDay

    End Function

    '**********************************************************************
    '*    Function Name：GetKessanChangeData
    '*    機能：一括変更対象の販売年度マスタを取得
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetKessanChangeData() As DataTable

        ' Reads every year of the company whose SETL_YMD is on or after MySetlDayOld, in ascending
        ' order. It returns Nothing when the adapter result is not Ok.
        Dim objDs As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        Try

            If MyDbManager.ExecuteAdapter(SQL_GetKessanChangeData(), objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                Return Nothing
            End If

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return objDs.Tables(0)

    End Function

    '**********************************************************************
    '*    Function Name：GetInitKessanData
    '*    機能：最初の販売年度情報を取得
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetInitKessanData() As DataTable

        ' Reads the company's earliest settle date together with that year's FROM_YMD and TO_YMD.
        ' ChkInputRelation reads Rows(0) of the result.
        Dim objDs As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        Try

            If MyDbManager.ExecuteAdapter(SQL_GetInitKessanData(), objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                Return Nothing
            End If

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return objDs.Tables(0)

    End Function

    '**********************************************************************
    '*    Function Name：GetPrevKessanData
    '*    機能：前年の販売年度情報を取得
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetPrevKessanData(ByVal strPrevSetlDay As String) As DataTable

        ' Reads the single year whose SETL_YMD equals the given date. It returns Nothing when the
        ' adapter result is not Ok.
        Dim objDs As DataSet = New DataSet
        Dim dt As DataTable = New DataTable

        Try

            If MyDbManager.ExecuteAdapter(SQL_GetPrevKessanData(strPrevSetlDay), objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                Return Nothing
            End If

        Catch ex As Exception
            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                   MessageBoxIcon.Warning, _
                                   New System.Diagnostics.StackTrace().GetFrame(0))
        End Try

        Return objDs.Tables(0)

    End Function

    '**********************************************************************
    '*    Function Name：GetHanbaiNendoData
    '*    機能：販売年度リスト用データを取得
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function GetHanbaiNendoData(ByVal blnKaraDataFlg As Boolean) As DataTable

        ' Reads the company's settle dates newest first and returns CD/ITEM rows, with ITEM in
        ' slash year-month-day form. When blnKaraDataFlg is True, a blank row is placed first. It
        ' uses FK01.gcnnMain and FK01.gstrKaiCd rather than MyDbManager and KaiCd. It returns
        ' Nothing when the query fails or throws.
        Dim drRow As DataRow
        Dim objDs As DataSet
        Dim dtResult As DataTable
        Dim dtWork As DataTable
        Dim intCnt As Integer
        Dim strSQL As New System.Text.StringBuilder

        objDs = New DataSet
        dtResult = New DataTable
        intCnt = 0

        Dim strMsg As String
        Dim drData As DataRow

        Try

            With strSQL

                .AppendFormat("SELECT" + vbNewLine)
                .AppendFormat("  SETL_YMD" + vbNewLine)
                .AppendFormat("FROM" + vbNewLine)
                .AppendFormat("  C02_HANB_NDO" + vbNewLine)
                .AppendFormat("WHERE" + vbNewLine)
                .AppendFormat("  KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(FK01.gstrKaiCd))
                .AppendFormat("ORDER BY" + vbNewLine)
                .AppendFormat("  SETL_YMD DESC" + vbNewLine)

            End With

            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "").Equals(Com01Def.Com01Err.Ok).Equals(False) Then
                strMsg = "販売年度マスタの読み込みに失敗しました"
                Return Nothing
            End If

            dtWork = objDs.Tables(0)

            dtResult.Columns.Add("CD", GetType(String))
            dtResult.Columns.Add("ITEM", GetType(String))

            '空行を先頭に追加
            If blnKaraDataFlg.Equals(True) Then
                drRow = dtResult.NewRow
                drRow("CD") = intCnt.ToString("00")
                drRow("ITEM") = String.Empty
                dtResult.Rows.Add(drRow)
            End If

            For Each drData In dtWork.Rows
                drRow = dtResult.NewRow
                ' CD is the running count formatted as two digits, so the data rows are numbered
                ' "00", "01" and so on in newest-first order.
                drRow("CD") = intCnt.ToString("00")
                drRow("ITEM") = ToYMDFormat(drData("SETL_YMD").ToString.Trim, FORMAT_DATE_TYPE.SLASH_YMD)
                dtResult.Rows.Add(drRow)
                intCnt += 1
            Next

        Catch ex As Exception

            ' On an exception it shows the declaring type and method name, and the caller gets
            ' Nothing.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = stFrame.GetMethod.ReflectedType.ToString + vbNewLine + stFrame.GetMethod.Name
            MessageBox.Show(strMsg, "ふくろう販売管理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dtResult = Nothing

        End Try

        Return dtResult

    End Function

#End Region

#Region "SQL文の編集"

    '**********************************************************************
    '*    機能：SQLの文字列リテラルに埋め込む値の単一引用符をエスケープ
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function ToSqlText(ByVal objValue As Object) As String

        ' Doubles each single quote so the value stays inside its quoted SQL literal. For example,
        ' ab'c becomes ab''c. Nothing gives an empty string.
        If objValue Is Nothing Then
            Return String.Empty
        End If

        Return objValue.ToString.Replace("'", "''")

    End Function

    '**********************************************************************
    '*    機能：販売年度マスタの存在チェック用
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/14
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SQL_SELECT_CD_CNT(ByVal strOldCd As String) As String

        ' Counts the rows for the company whose trimmed SETL_YMD equals the given value. Trimming
        ' both sides lets stored values with padding still match.
        Dim strSQL As New System.Text.StringBuilder

        Try

            With strSQL

                .AppendFormat("SELECT COUNT(SETL_YMD) AS CNT" + vbNewLine)
                .AppendFormat("  FROM C02_HANB_NDO" + vbNewLine)
                .AppendFormat(" WHERE" + vbNewLine)
                .AppendFormat("        KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(KaiCd))
                .AppendFormat("   AND RTRIM(LTRIM(SETL_YMD)) = '{0}'" + vbNewLine, ToSqlText(strOldCd))

            End With


        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

        Return strSQL.ToString

    End Function

    '**********************************************************************
    '*    機能：データ変換用テーブルから情報を取得
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/15
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SQL_UPD_TABLE_INFO() As String

        ' Has no WHERE clause, so every row of the conversion table is returned.
        Dim strSQL As New System.Text.StringBuilder

        Try

            With strSQL

                .AppendFormat("SELECT TABLE_NM" + vbNewLine)
                .AppendFormat("      ,CD_COL_NM" + vbNewLine)
                .AppendFormat("      ,JOIN_TABLE_NM" + vbNewLine)
                .AppendFormat("      ,JOIN_JOKEN" + vbNewLine)
                .AppendFormat("      ,DEN_YMD" + vbNewLine)
                .AppendFormat("      ,ITEM_LENGTH" + vbNewLine)
                .AppendFormat("      ,LOCK_FL" + vbNewLine)
                .AppendFormat("      ,RIREKI_FL" + vbNewLine)
                .AppendFormat("      ,DEN_USE_FL" + vbNewLine)
                .AppendFormat("   FROM M021_CODE_CHANGE_TABLE" + vbNewLine)

            End With


        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error, New System.Diagnostics.StackTrace().GetFrame(1))
        End Try

        Return strSQL.ToString

    End Function

    '**********************************************************************
    '*    機能：一括変更対象の販売年度取得用文字列取得
    '*    備考：
    '*    検証：
    '*  　設計：2010/07/13
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SQL_GetKessanChangeData() As String

        ' Filters with a string comparison, SETL_YMD >= MySetlDayOld, so the old date must be in
        ' the same format as the stored column. The ascending order is what MakeKessanYmdData
        ' relies on. A build error returns an empty string.
        Dim strSQL As New System.Text.StringBuilder

        Try

            With strSQL

                .AppendFormat("SELECT " + vbNewLine)
                .AppendFormat("   SETL_YMD" + vbNewLine)
                .AppendFormat("  ,FROM_YMD" + vbNewLine)
                .AppendFormat("  ,TO_YMD" + vbNewLine)
                .AppendFormat("  FROM" + vbNewLine)
                .AppendFormat("  C02_HANB_NDO" + vbNewLine)
                .AppendFormat("  WHERE" + vbNewLine)
                .AppendFormat("        KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(KaiCd))
                .AppendFormat("    AND SETL_YMD >= '{0}'" + vbNewLine, ToSqlText(MySetlDayOld))
                .AppendFormat("  ORDER BY SETL_YMD" + vbNewLine)

            End With

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Warning, New System.Diagnostics.StackTrace().GetFrame(1))
            Return String.Empty

        End Try

        Return strSQL.ToString

    End Function

    Private Function SQL_GetInitKessanData() As String

        ' The inner query finds the company's minimum SETL_YMD, and the join back to C02_HANB_NDO
        ' adds that year's FROM_YMD and TO_YMD. The outer company filter keeps rows of other
        ' companies that share the same date out of the result.
        Dim strSQL As New System.Text.StringBuilder

        Try

            With strSQL

                .AppendFormat("SELECT " + vbNewLine)
                .AppendFormat("   TBLMINDATA.MIN_SETL_YMD" + vbNewLine)
                .AppendFormat("  ,FROM_YMD" + vbNewLine)
                .AppendFormat("  ,TO_YMD" + vbNewLine)
                .AppendFormat("  FROM" + vbNewLine)
                .AppendFormat("  (" + vbNewLine)
                .AppendFormat("SELECT MIN(SETL_YMD) AS MIN_SETL_YMD" + vbNewLine)
                .AppendFormat("  FROM C02_HANB_NDO" + vbNewLine)
                .AppendFormat(" WHERE KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(KaiCd))
                .AppendFormat("  ) AS TBLMINDATA" + vbNewLine)
                .AppendFormat(" LEFT OUTER JOIN C02_HANB_NDO ON" + vbNewLine)
                .AppendFormat("      TBLMINDATA.MIN_SETL_YMD = C02_HANB_NDO.SETL_YMD" + vbNewLine)
                .AppendFormat("  WHERE" + vbNewLine)
                .AppendFormat("      C02_HANB_NDO.KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(KaiCd))

            End With

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Warning, New System.Diagnostics.StackTrace().GetFrame(1))
            Return String.Empty

        End Try

        Return strSQL.ToString

    End Function


    Private Function SQL_GetPrevKessanData(ByVal strPrevSetlDay As String) As String

        ' Selects the company's row for exactly the given settle date. A build error returns an
        ' empty string.
        Dim strSQL As New System.Text.StringBuilder

        Try

            With strSQL

                .AppendFormat("SELECT " + vbNewLine)
                .AppendFormat("   SETL_YMD" + vbNewLine)
                .AppendFormat("  ,FROM_YMD" + vbNewLine)
                .AppendFormat("  ,TO_YMD" + vbNewLine)
                .AppendFormat("  FROM" + vbNewLine)
                .AppendFormat("  C02_HANB_NDO" + vbNewLine)
                .AppendFormat("  WHERE" + vbNewLine)
                .AppendFormat("        KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(KaiCd))
                .AppendFormat("    AND SETL_YMD = '{0}'" + vbNewLine, ToSqlText(strPrevSetlDay))
                .AppendFormat("  ORDER BY SETL_YMD" + vbNewLine)

            End With

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Warning, New System.Diagnostics.StackTrace().GetFrame(1))
            Return String.Empty

        End Try

        Return strSQL.ToString

    End Function

    '**********************************************************************
    '*    機能：変更履歴取得用文字列取得
    '*    備考：
    '*    検証：
    '*  　設計：
    '*  更新履歴：
    '*  MM/DD/YYYY  Name      DDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDDD
    '**********************************************************************
    Private Function SQL_GetHeaderData() As String

        ' Joins the history to the staff table on company and updater code. A left outer join
        ' keeps history rows even when no staff row matches. Rows with the latest TRK_YMD come
        ' first, and rows with the same TRK_YMD are ordered by new settle date ascending.
        Dim strSQL As New System.Text.StringBuilder

        Try

            With strSQL

                .AppendFormat("SELECT " + vbNewLine)
                .AppendFormat("   TRI.UPD_YMD" + vbNewLine)
                .AppendFormat(" , TRI.OLD_SETL_YMD" + vbNewLine)
                .AppendFormat(" , TRI.NEW_SETL_YMD" + vbNewLine)
                .AppendFormat(" , TRI.BIKOU" + vbNewLine)
                .AppendFormat(" , MTAN.TAN_RM" + vbNewLine)
                .AppendFormat("  FROM" + vbNewLine)
                .AppendFormat("  M021_RIREKI AS TRI" + vbNewLine)
                .AppendFormat("  LEFT OUTER JOIN M29_TANTO AS MTAN ON" + vbNewLine)
                .AppendFormat("       TRI.KAISYA_CD = MTAN.KAISYA_CD" + vbNewLine)
                .AppendFormat("   AND TRI.UPD_TAN_CD = MTAN.TAN_CD" + vbNewLine)
                .AppendFormat("  WHERE" + vbNewLine)
                .AppendFormat("       TRI.KAISYA_CD = '{0}'" + vbNewLine, ToSqlText(KaiCd))
                .AppendFormat(" ORDER BY" + vbNewLine)
                .AppendFormat("          TRI.TRK_YMD DESC" + vbNewLine)
                .AppendFormat("         ,TRI.NEW_SETL_YMD ASC" + vbNewLine)

            End With

        Catch ex As Exception

            SetExceptionMsg(ex, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Warning, New System.Diagnostics.StackTrace().GetFrame(1))
            Return String.Empty

        End Try

        Return strSQL.ToString

    End Function

#End Region
End Class
