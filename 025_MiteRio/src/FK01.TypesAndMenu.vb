' Declares shared value structures (period and closing-date holders, per-record settings, editor
' input settings, closing-check arguments, Win32-style window placement layouts, tax class data,
' numeric format digits) and three routines that build, toggle and act on the main window's
' program menu. FK01_SetTitleMenu fills a MenuStrip with three drop-down headers whose items carry
' a program ID in Tag and leaves out the program currently running (gstrPgID).
' FK01_SetMenuItemEnable later enables or disables an entry found by its exact display text.
' FK01_OpenPg takes a program ID, checks the program table m_dtC12, permission, display state and
' launch registration, then starts the matching exe with the session values on its command line.
' Each routine catches every exception and reports problems through one message box in its Finally
' block instead of throwing to the caller.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.MaskEdit
Imports GrapeCity.Win.Misc
Imports LornefenCmAppBase
Imports LornefenFkCfProc
Imports LornefenNkFkCm
Partial Public Module FK01

    ''' <summary>
    ''' Holds a settlement date, a term number, a FROM/TO date range and twelve per-month date
    ''' strings, kept as separate fields MON_SIMYMD_1 to MON_SIMYMD_12 rather than as an array.
    ''' </summary>
    Public Structure gtypHanbInfo
        Public SETL_YMD As String
        Public KISU As Integer
        Public FROM_YMD As String
        Public TO_YMD As String
        Public MON_SIMYMD_1 As String
        Public MON_SIMYMD_2 As String
        Public MON_SIMYMD_3 As String
        Public MON_SIMYMD_4 As String
        Public MON_SIMYMD_5 As String
        Public MON_SIMYMD_6 As String
        Public MON_SIMYMD_7 As String
        Public MON_SIMYMD_8 As String
        Public MON_SIMYMD_9 As String
        Public MON_SIMYMD_10 As String
        Public MON_SIMYMD_11 As String
        Public MON_SIMYMD_12 As String

        ''' <summary>
        ''' Resets every string to empty and KISU to zero, so code that calls Trim or Length on a
        ''' member does not meet Nothing in a freshly declared instance.
        ''' </summary>
        Public Sub Initialize()
            SETL_YMD = ""
            KISU = 0
            FROM_YMD = ""
            TO_YMD = ""
            MON_SIMYMD_1 = ""
            MON_SIMYMD_2 = ""
            MON_SIMYMD_3 = ""
            MON_SIMYMD_4 = ""
            MON_SIMYMD_5 = ""
            MON_SIMYMD_6 = ""
            MON_SIMYMD_7 = ""
            MON_SIMYMD_8 = ""
            MON_SIMYMD_9 = ""
            MON_SIMYMD_10 = ""
            MON_SIMYMD_11 = ""
            MON_SIMYMD_12 = ""
        End Sub
    End Structure

    '運用情報(１レコード分)
    Public Structure gtypUnyoInfo
        Public PGID As String         'PGID
        Public TAN_CD As String       '端末コード
        Public UNYO_KEY As String    '運用情報キー
        Public KEY_NM As String      '運用情報キー名称
        Public CAPTION As String      '運用情報キーキャプション
        Public UNYO_VAL As String    '運用情報値
        Public HENKO_OK As Boolean    '運用情報変更許可
        Public HYOJI_OK As Boolean    '運用情報表示許可
        Public BIKOU_1 As String      '運用情報値(文字型)
        Public BIKOU_2 As String      '運用情報値(文字型)
        Public BIKOU_3 As String      '運用情報値(文字型)

        ''' <summary>
        ''' CAPTION is not assigned here, so it keeps whatever value it held before. Only a flag
        ''' value of exactly 1 gives True; 0, 2 or -1 all give False. The three optional values
        ''' default to empty strings.
        ''' </summary>
        Public Sub [SetItem](ByVal PI_TanCd As String,
                             ByVal PI_PGID As String,
                             ByVal PI_Key As String,
                             ByVal PI_KeyNm As String,
                             ByVal PI_Val As String,
                             ByVal PI_HenkoOk As Integer,
                             ByVal PI_HyojiOk As Integer,
                             Optional ByVal PI_Bikou1 As String = "",
                             Optional ByVal PI_Bikou2 As String = "",
                             Optional ByVal PI_Bikou3 As String = "")
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            If PI_HenkoOk = 1 Then
                HENKO_OK = True
            Else
                HENKO_OK = False
            End If
            If PI_HyojiOk = 1 Then
                HYOJI_OK = True
            Else
                HYOJI_OK = False
            End If
            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub
    End Structure

    ''' <summary>
    ''' Pairs an input format string with an IME mode for a code text editor, both chosen together
    ''' by the constructor below.
    ''' </summary>
    Public Structure gtypCdTxtEditorCharSetting
        Public Format As String
        Public ImeMode As ImeMode

        ''' <summary>
        ''' Picks one of four pairs from the two flags: allowing half-width kana appends "K" and
        ''' sets KatakanaHalf, and allowing symbols adds "#". For example, (True, False) gives
        ''' "Aa9K" with KatakanaHalf, and (False, False) gives "Aa9" with the IME disabled.
        ''' </summary>
        Public Sub New(ByVal PI_PermitKanaHalf As Boolean, ByVal PI_PermitKigo As Boolean)
            If PI_PermitKanaHalf = True And PI_PermitKigo = True Then
                Format = "Aa9#K"
                ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
            ElseIf PI_PermitKanaHalf = False And PI_PermitKigo = True Then
                Format = "Aa9#"
                ImeMode = System.Windows.Forms.ImeMode.Disable
            ElseIf PI_PermitKanaHalf = True And PI_PermitKigo = False Then
                Format = "Aa9K"
                ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
            Else
                Format = "Aa9"
                ImeMode = System.Windows.Forms.ImeMode.Disable
            End If
        End Sub
    End Structure

    '締めチェック関数を呼ぶための引数を保持する構造体
    Public Structure gtypSimeYmdChkArgs
        Public SIME_TYPE As FKDef.genmSimeType   '締日の種類
        Public SIME_YMD() As String      '締日(回数)
        Public KAISYU_CD() As String     '回収区分コード
        Public KAISYU_NM() As String     '回収区分名
        Public KET_MD() As String        '期末年月(回数)
        Public KET_KAISYU_CD() As String '期末回収区分コード
        Public KET_KAISYU_NM() As String '期末回収区分名
        ''' <summary>
        ''' ReDim without Preserve creates fresh arrays each call, discarding earlier contents:
        ''' SIME_YMD(3) gives four elements at indexes 0 to 3, and the KET_ arrays get two each, all
        ''' elements Nothing. SIME_TYPE falls back to Tuki.
        ''' </summary>
        Public Sub Initialize()
            SIME_TYPE = FKDef.genmSimeType.Tuki
            ReDim SIME_YMD(3)
            ReDim KAISYU_CD(3)
            ReDim KAISYU_NM(3)
            ReDim KET_MD(1)
            ReDim KET_KAISYU_CD(1)
            ReDim KET_KAISYU_NM(1)
        End Sub
    End Structure

    '活性化用のマクロ定義
    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    ''' <summary>
    ''' Field order follows the Win32 WINDOWPLACEMENT layout, with POINTAPI and RECT nested in
    ''' place. Structures are laid out sequentially, so reordering or retyping fields would break
    ''' any native call that fills this.
    ''' </summary>
    Public Structure WINDOWPLACEMENT
        Public Length As Integer
        Public flags As Integer
        Public showCmd As Integer
        Public ptMinPosition As POINTAPI
        Public ptMaxPosition As POINTAPI
        Public rcNormalPosition As RECT
    End Structure

    '課税区分情報を扱うための構造体
    Public Structure gtypKazei
        Public KAZEI As String
        Public ZEIBUN As Integer
        Public ZEIMEI As String
        Public ZEIRYK As String
        Public ZEIKRYK As String
        Public HUKBN As Integer
        Public SIKBN As Integer
        Public SEKOU As String
        Public ZEIRIT As Decimal
        Public TIHOURT As Decimal
    End Structure

    'パラメータ保守で入力許可を行っているセルタイプで有効となる数値書式を各1文字で連結して取得する
    Public Structure gtypNumEditorFormatDigit
        Public Tanka As String      'Ａ：単価
        Public IriSur As String     '入荷数量
        Public CaseSur As String    'ケース数量
        Public Sur As String        'Ｂ：数量
        Public Jur As String        'Ｃ：重量
        Public Nagasa As String     'Ｄ：長さ
        Public Kin As String        'Ｅ：金額
    End Structure


    ''' <summary>
    ''' Builds three headers in fixed order (processing screens, reports, master registration), each
    ''' filled by a loop whose row numbers must match its Case list. A row with no Case sets an
    ''' error text that is shown once at the end, but the loop carries on.
    ''' </summary>
    Public Sub FK01_SetTitleMenu(ByRef PI_MenuStrip As MenuStrip)
        Dim row As Integer
        Dim pgnm As String
        Dim pgid As String
        Dim menu_title_master As ToolStripMenuItem
        Dim msg As String = ""

        Try
            ' A missing MenuStrip returns quietly without a message.
            If PI_MenuStrip Is Nothing Then Exit Sub

            'メニューヘッダ(処理画面)の作成
            menu_title_master = New ToolStripMenuItem
            With menu_title_master
                .Text = "処理画面(&N)"
            End With
            PI_MenuStrip.Items.Add(menu_title_master)
            '奉行系メニュー設定
            For row = 0 To 8
                pgnm = ""
                pgid = ""
                Select Case row
                    Case 0
                        pgnm = "見積入力(&J)"
                        pgid = "D01"
                    Case 1
                        pgnm = "受注入力(&J)"
                        pgid = "D06"
                    Case 2
                        pgnm = "売上入力(&U)"
                        pgid = "D11"
                    Case 3
                        pgnm = "発注入力(&H)"
                        pgid = "D21"
                    Case 4
                        pgnm = "仕入入力(&S)"
                        pgid = "D31"
                    Case 5
                        pgnm = "入出庫入力(&K)"
                        pgid = "D41"
                    Case 6
                        pgnm = "生産入力(&K)"
                        pgid = "D61"
                    Case 7
                        pgnm = "請求締切処理(&M)"
                        pgid = "LU10"
                    Case 8
                        pgnm = "支払締切処理(&N)"
                        pgid = "LS10"
                    Case Else
                        msg = "システムエラーです。（メニューの項目不一致）"
                End Select

                If pgnm <> "" Then
                    ' Skips the entry for the running program so a screen never lists itself; with
                    ' gstrPgID "D11" the sales entry item is left out.
                    If gstrPgID <> pgid Then
                        Dim item As ToolStripMenuItem
                        item = New ToolStripMenuItem
                        With item
                            .Text = pgnm
                            ' Tag keeps the same program ID string that FK01_OpenPg expects.
                            .Tag = pgid
                        End With
                        menu_title_master.DropDownItems.Add(item)
                    End If
                End If
            Next row

            'メニューヘッダ(帳票類)の作成
            Dim menu_title_report As ToolStripMenuItem
            menu_title_report = New ToolStripMenuItem
            With menu_title_report
                .Text = "帳票類(&P)"
            End With
            PI_MenuStrip.Items.Add(menu_title_report)
            '奉行系メニュー設定
            For row = 0 To 16
                pgnm = ""
                pgid = ""
                Select Case row
                    Case 0
                        pgnm = "見積書(&M)"
                        pgid = "DL01"
                    Case 1
                        pgnm = "納品書(&N)"
                        pgid = "DL11"
                    Case 2
                        pgnm = "注文書(&C)"
                        pgid = "DL21"
                    Case 3
                        pgnm = "請求書(&S)"
                        pgid = "DL18"
                    Case 4
                        ' Rows 4 and 9 add only a separator and leave pgnm empty, so the check
                        ' below adds no item for them.
                        menu_title_report.DropDownItems.Add(New ToolStripSeparator)

                    Case 5
                        pgnm = "海外文書(見積)(&I)"
                        pgid = "DL02"
                    Case 6
                        pgnm = "海外文書(受注)(&K)"
                        pgid = "DL03"
                    Case 7
                        pgnm = "海外文書(売上)(&O)"
                        pgid = "DL12"
                    Case 8
                        pgnm = "海外文書(発注)(&L)"
                        pgid = "DL22"
                    Case 9
                        menu_title_report.DropDownItems.Add(New ToolStripSeparator)

                    Case 10
                        pgnm = "見積明細表"
                        pgid = "LU03"
                    Case 11
                        pgnm = "受注明細表"
                        pgid = "LU06"
                    Case 12
                        pgnm = "売上明細表"
                        pgid = "LU01"
                    Case 13
                        pgnm = "発注明細表"
                        pgid = "LS01"
                    Case 14
                        pgnm = "仕入明細表"
                        pgid = "LS03"
                    Case 15
                        pgnm = "入出庫明細表"
                        pgid = "LZ01"
                    Case 16
                        pgnm = "生産明細表"
                        pgid = "LZ62"

                    Case Else
                        msg = "システムエラーです。（メニューの項目不一致）"
                End Select

                If pgnm <> "" Then
                    If gstrPgID <> pgid Then
                        Dim item As ToolStripMenuItem
                        item = New ToolStripMenuItem
                        With item
                            .Text = pgnm
                            .Tag = pgid
                        End With
                        menu_title_report.DropDownItems.Add(item)
                    End If
                End If
            Next row

            'メニューヘッダ(マスタ登録)の作成
            Dim menu_title_mst As ToolStripMenuItem
            menu_title_mst = New ToolStripMenuItem
            With menu_title_mst
                .Text = "マスタ登録(&M)"
            End With
            PI_MenuStrip.Items.Add(menu_title_mst)
            '奉行系メニュー設定
            For row = 0 To 2
                pgnm = ""
                pgid = ""
                Select Case row
                    Case 0
                        pgnm = "得意先登録(&T)"
                        pgid = "M32"
                    Case 1
                        pgnm = "仕入先登録(&S)"
                        pgid = "M42"
                    Case 2
                        pgnm = "商品登録(&H)"
                        pgid = "M52"
                    Case Else
                        msg = "システムエラーです。（メニューの項目不一致）"
                End Select

                If pgnm <> "" Then
                    If gstrPgID <> pgid Then
                        Dim item As ToolStripMenuItem
                        item = New ToolStripMenuItem
                        With item
                            .Text = pgnm
                            .Tag = pgid
                        End With
                        menu_title_mst.DropDownItems.Add(item)
                    End If
                End If
            Next row


        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method itself, so the message carries
            ' the module type and method name along with the exception text.
            Dim sf As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "奉行仕訳作成", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Searches top-level items by text first, then each drop-down header's children, and stops at
    ''' the first match. PI_ItemText must match the text exactly, mnemonic included: disabling sales
    ''' entry needs "売上入力(&amp;U)". No match changes nothing and shows no message. A null MenuStrip
    ''' raises an exception that ends up in the message box.
    ''' </summary>
    Public Sub FK01_SetMenuItemEnable(ByRef PI_MenuStrip As MenuStrip, ByVal PI_ItemText As String, ByVal PI_Enable As Boolean)
        Dim row As Integer
        Dim col As Integer
        Dim titlemenu As ToolStripMenuItem
        Dim msg As String = ""

        Try
            For row = 0 To PI_MenuStrip.Items.Count - 1
                If PI_MenuStrip.Items(row).Text = PI_ItemText Then
                    ' A top-level match ends the search before that header's own children are
                    ' examined.
                    PI_MenuStrip.Items(row).Enabled = PI_Enable
                    Exit For
                End If
                If TypeOf PI_MenuStrip.Items(row) Is ToolStripMenuItem Then
                    titlemenu = CType(PI_MenuStrip.Items(row), ToolStripMenuItem)
                    For col = 0 To titlemenu.DropDownItems.Count - 1
                        If titlemenu.DropDownItems(col).Text = PI_ItemText Then
                            titlemenu.DropDownItems(col).Enabled = PI_Enable
                            Exit Sub
                        End If
                    Next col
                End If
            Next row
        Catch ex As Exception
            Dim sf As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "奉行仕訳作成", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Public Sub FK01_OpenPg(ByVal PI_PgId As String)
        Dim msg As String = ""

        Try
            Dim strBefKidoPg_EXENM As String
            Dim strBefKidoPg_TanCD As String
            Dim blnHyojiChu As Boolean

            msg = ""
            strBefKidoPg_EXENM = ""
            strBefKidoPg_TanCD = ""

            'チェック
            PI_PgId = PI_PgId.Trim
            ' A blank ID returns without a message. Every later Exit Sub still runs the Finally
            ' block, so any text already placed in msg is shown.
            If PI_PgId = "" Then Exit Sub
            ' Rows.Find looks the ID up by the table's primary key, so m_dtC12 must have one keyed
            ' on the program ID.
            Dim dr As DataRow = m_dtC12.Rows.Find(PI_PgId)
            If dr Is Nothing Then
                msg = "指定されたプログラム（ID：" & PI_PgId & "）のプログラム情報が見つかりません"
                Exit Sub
            End If
            Dim PGNM As String = Trim(CType(dr.Item("PG_NM"), String))

            'プログラム名
            Dim gstrPGFILE As String = "FkHb_" & CType(dr.Item("PG_ID"), String) & ".exe"

            Dim kengen As Integer
            ' A nonzero return leaves any explanation in msg, filled by FK01_GetKengen and shown
            ' in Finally.
            If FK01_GetKengen(PI_PgId, gstrInpMan, kengen, msg) <> 0 Then
                Exit Sub
            End If
            If FK01_Kengen_CanUse(kengen) = False Then
                msg = "指定された画面は権限により使用できません"
                Exit Sub
            End If

            '表示チェック
            Dim RetVal As Integer
            Dim lngWndHandle As IntPtr
            ' When the check returns 15, the existing window found through lngWndHandle is brought
            ' forward and no new process starts. Any other value continues to the launch.
            RetVal = FK01_FncCheckHyojiPG(PI_PgId, lngWndHandle, msg)
            If RetVal = 15 Then
                'トップメニューに遷移
                If FK01_FncToTopGamen(lngWndHandle, msg) < 0 Then Exit Sub
                Exit Sub
            End If

            'フルパスコマンド作成------------------------------>
            Dim appfName As String = ""
            ' Joins the exe directory and file name into the full path passed to Process.Start.
            Com05.Com05_PathBuild(gstrExeDirNm, gstrPGFILE, appfName)
            '------------------------------------------------->

            '機能選択ＰＧの起動＆変数設定----------------------->
            Dim strComLine As String
            ' The four session values are joined with single spaces in a fixed order (company
            ' code, operator, terminal code, terminal name).
            strComLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName
            '------------------------------------------------->

            '起動するPGの更新----------------------------------->
            RetVal = FK01_FncEntry_PGID(PI_PgId, strBefKidoPg_EXENM, strBefKidoPg_TanCD, msg, blnHyojiChu)
            Select Case RetVal
                Case 0
                    'ToNextPG

                Case Is > 0
                    If blnHyojiChu Then
                        msg = "『" & strBefKidoPg_TanCD & "』 が表示中のため、" & vbCrLf & "『" & PGNM & "』 を起動することはできません。"
                    Else
                        msg = "他の端末で 『" & strBefKidoPg_TanCD & "』 が起動されているため、" & vbCrLf & "この端末で 『" & PGNM & "』 を起動することはできません。"
                    End If
                    Exit Sub

                Case Else
                    Exit Sub

            End Select
            '------------------------------------------------->

            '指定したプログラムの起動==================================
            Dim RunObj As Process = System.Diagnostics.Process.Start(appfName, strComLine)
            ' Process.Start can return Nothing when no new process is started. Dispose only frees
            ' this Process object; the launched program keeps running.
            If RunObj Is Nothing Then
                msg = "プログラムの起動に失敗しました。" & vbCrLf & msg
            Else
                RunObj.Dispose()
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "奉行仕訳作成", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub

End Module
