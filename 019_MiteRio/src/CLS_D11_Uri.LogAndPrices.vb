' Copies sales header and detail rows into their log tables, deletes sales reconciliation rows,
' and writes end unit prices into the product master and the per-customer product price master.
' Each method builds one SQL statement as text and doubles single quotes in string values. It runs
' the statement through m_Com01.RunSql, turns the Com01Err result into 0 or a message in
' PO_ErrMsg, and otherwise returns -255. The two log methods copy rows in the database with INSERT
' ... SELECT, so no row data passes through the application. Every method reads the current
' operator from gstrInpMan, and none of them opens or commits a transaction itself.
Option Strict Off
Imports System.Text

Partial Public Class CLS_D11_Uri

    '2020/09/01 MOD 時系列商品名対応 BEGIN↓↓↓
    '****************************************************************************************************
    '商品名時系列 request対応
    '****************************************************************************************************
#Region "売上履歴データ(ヘッダ)の追加"
    '【機能】
    '   売上履歴データ(ヘッダ)の追加
    '【パラメータ】
    '   I 会社コード
    '   I データNo
    '   I ログ区分
    '   I 更新日時
    '   O エラーメッセージ
    '【戻り値】
    '   =0      : 正常
    '   Not 0   : エラー＆警告
    Public Function Insert_DR11_URI_HD_LOG(
                                ByVal PI_KaisyaCd As String,
                                ByVal PI_DataNo As Integer,
                                ByVal PI_LogKbn As FKDef.genmLogKbn,
                                ByVal PI_MntYmd As String,
                                ByRef PO_ErrMsg As String
                            ) As Integer

        '初期設定
        Dim Com01Err As Com01Def.Com01Err
        ' The result starts at -255, and only the Ok branch sets it to 0. A primary key clash, a
        ' lock error, any other code and any exception all leave -255, so the caller has to treat
        ' any nonzero value as failure and show PO_ErrMsg.
        Insert_DR11_URI_HD_LOG = -255

        ' The whole INSERT ... SELECT is built in this one builder, so the header row is copied by
        ' the database in a single statement.
        Dim strSql As New StringBuilder()

        Try
            '初期設定
            PO_ErrMsg = ""
            strSql.Length = 0

            'SQL生成
            strSql.AppendLine("INSERT INTO DR11_URI_HD_LOG (")
            ' The target column list pairs by position with the SELECT list below; both have 69
            ' entries in the same order. A column added to the log table must go into both lists
            ' at the same place, or values land in the wrong columns.
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" DATA_NO, ")
            strSql.AppendLine(" SETL_YMD, ")
            strSql.AppendLine(" MON_SIMYMD, ")
            strSql.AppendLine(" DEN_YMD, ")
            strSql.AppendLine(" HAIT_YMD, ")
            strSql.AppendLine(" NOUKI_YMD, ")
            strSql.AppendLine(" TIKU_CD, ")
            strSql.AppendLine(" DEN_NO, ")
            strSql.AppendLine(" SEQSK_CD, ")
            strSql.AppendLine(" TOKSK_CD, ")
            strSql.AppendLine(" TOKSK_NM1, ")
            strSql.AppendLine(" TOKSK_NM2, ")
            strSql.AppendLine(" UNSOU_CD, ")
            strSql.AppendLine(" SOUFU_CD, ")
            strSql.AppendLine(" KOSUU, ")
            strSql.AppendLine(" MAISUU, ")
            strSql.AppendLine(" GOTANTOU, ")
            strSql.AppendLine(" GENKAKE_FL, ")
            strSql.AppendLine(" TAX_PROC_FL, ")
            strSql.AppendLine(" JDATA_NO, ")
            strSql.AppendLine(" JYU_NO, ")
            strSql.AppendLine(" TOKSK_TNO, ")
            strSql.AppendLine(" TAN_CD, ")
            strSql.AppendLine(" BUKA_CD, ")
            strSql.AppendLine(" JIGYOU_CD, ")
            strSql.AppendLine(" PROJ_CD, ")
            strSql.AppendLine(" KENMEI, ")
            strSql.AppendLine(" NOUNYU_CD, ")
            strSql.AppendLine(" NOUNYU_NM1, ")
            strSql.AppendLine(" NOUNYU_NM2, ")
            strSql.AppendLine(" POST_NO, ")
            strSql.AppendLine(" ADR1, ")
            strSql.AppendLine(" ADR2, ")
            strSql.AppendLine(" ADR3, ")
            strSql.AppendLine(" ADR4, ")
            strSql.AppendLine(" TELNO, ")
            strSql.AppendLine(" FAXNO, ")
            strSql.AppendLine(" NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" BUSYO_CD, ")
            strSql.AppendLine(" BUSYO_NM, ")
            strSql.AppendLine(" SIME_YMD, ")
            strSql.AppendLine(" KEIJO_FL, ")
            strSql.AppendLine(" TEKI_CD, ")
            strSql.AppendLine(" TEKI_NM1, ")
            strSql.AppendLine(" TEKI_NM2, ")
            strSql.AppendLine(" TUKA_CD, ")
            strSql.AppendLine(" RATE, ")
            strSql.AppendLine(" SHIP_VIA, ")
            strSql.AppendLine(" VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" VESSEL_NAME, ")
            strSql.AppendLine(" MEMO, ")
            strSql.AppendLine(" CHECK_FL, ")
            strSql.AppendLine(" DEN_FL, ")
            strSql.AppendLine(" OKURI_FL, ")
            strSql.AppendLine(" RABEL_FL, ")
            strSql.AppendLine(" PACKLIST_FL, ")
            strSql.AppendLine(" INVOICE_FL, ")
            strSql.AppendLine(" TENSO_FL, ")
            strSql.AppendLine(" SEIQ_FL, ")
            strSql.AppendLine(" YAYOI_IMPORT_NO, ")
            strSql.AppendLine(" TOTAL_KIN, ")
            strSql.AppendLine(" LINE_CNT, ")
            ' LOG_FL receives the log category passed in, and MNT_YMD and CHG_YMD both receive
            ' PI_MntYmd rather than values from the source row.
            strSql.AppendLine(" LOG_FL, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" UH.KAISYA_CD, ")
            strSql.AppendLine(" UH.DATA_NO, ")
            strSql.AppendLine(" UH.SETL_YMD, ")
            strSql.AppendLine(" UH.MON_SIMYMD, ")
            strSql.AppendLine(" UH.DEN_YMD, ")
            strSql.AppendLine(" UH.HAIT_YMD, ")
            strSql.AppendLine(" UH.NOUKI_YMD, ")
            strSql.AppendLine(" UH.TIKU_CD, ")
            strSql.AppendLine(" UH.DEN_NO, ")
            strSql.AppendLine(" UH.SEQSK_CD, ")
            strSql.AppendLine(" UH.TOKSK_CD, ")
            strSql.AppendLine(" UH.TOKSK_NM1, ")
            strSql.AppendLine(" UH.TOKSK_NM2, ")
            strSql.AppendLine(" UH.UNSOU_CD, ")
            strSql.AppendLine(" UH.SOUFU_CD, ")
            strSql.AppendLine(" UH.KOSUU, ")
            strSql.AppendLine(" UH.MAISUU, ")
            strSql.AppendLine(" UH.GOTANTOU, ")
            strSql.AppendLine(" UH.GENKAKE_FL, ")
            strSql.AppendLine(" UH.TAX_PROC_FL, ")
            strSql.AppendLine(" UH.JDATA_NO, ")
            strSql.AppendLine(" UH.JYU_NO, ")
            strSql.AppendLine(" UH.TOKSK_TNO, ")
            strSql.AppendLine(" UH.TAN_CD, ")
            strSql.AppendLine(" UH.BUKA_CD, ")
            strSql.AppendLine(" UH.JIGYOU_CD, ")
            strSql.AppendLine(" UH.PROJ_CD, ")
            strSql.AppendLine(" UH.KENMEI, ")
            strSql.AppendLine(" UH.NOUNYU_CD, ")
            strSql.AppendLine(" UH.NOUNYU_NM1, ")
            strSql.AppendLine(" UH.NOUNYU_NM2, ")
            strSql.AppendLine(" UH.POST_NO, ")
            strSql.AppendLine(" UH.ADR1, ")
            strSql.AppendLine(" UH.ADR2, ")
            strSql.AppendLine(" UH.ADR3, ")
            strSql.AppendLine(" UH.ADR4, ")
            strSql.AppendLine(" UH.TELNO, ")
            strSql.AppendLine(" UH.FAXNO, ")
            strSql.AppendLine(" UH.NOUNYU_GOTANTOU, ")
            strSql.AppendLine(" UH.BUSYO_CD, ")
            strSql.AppendLine(" UH.BUSYO_NM, ")
            strSql.AppendLine(" UH.SIME_YMD, ")
            strSql.AppendLine(" UH.KEIJO_FL, ")
            strSql.AppendLine(" UH.TEKI_CD, ")
            strSql.AppendLine(" UH.TEKI_NM1, ")
            strSql.AppendLine(" UH.TEKI_NM2, ")
            strSql.AppendLine(" UH.TUKA_CD, ")
            strSql.AppendLine(" UH.RATE, ")
            strSql.AppendLine(" UH.SHIP_VIA, ")
            strSql.AppendLine(" UH.VESSEL_NAME_TITLE, ")
            strSql.AppendLine(" UH.VESSEL_NAME, ")
            strSql.AppendLine(" UH.MEMO, ")
            strSql.AppendLine(" UH.CHECK_FL, ")
            strSql.AppendLine(" UH.DEN_FL, ")
            strSql.AppendLine(" UH.OKURI_FL, ")
            strSql.AppendLine(" UH.RABEL_FL, ")
            strSql.AppendLine(" UH.PACKLIST_FL, ")
            strSql.AppendLine(" UH.INVOICE_FL, ")
            ' TENSO_FL is rewritten only for a Delete log when FK01.gunyAKAKUROTENKI_KBN is Ari.
            ' In that case a source value of 1 is stored as 2 and any other value is copied
            ' unchanged. For example, a Delete with Ari and TENSO_FL 1 logs 2, and the same Delete
            ' with TENSO_FL 0 logs 0. Every other category, or any other setting, copies the
            ' column as it is.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strSql.AppendLine(" (CASE UH.TENSO_FL ")
                    ' The integers are concatenated into the text, so the SQL reads WHEN 1 THEN 2
                    ' with no parameters.
                    strSql.AppendLine("   WHEN " & 1 & " THEN " & 2 & " ")
                    strSql.AppendLine("   ELSE UH.TENSO_FL ")
                    strSql.AppendLine("  END) AS TENSO_FL, ")
                Else
                    strSql.AppendLine(" UH.TENSO_FL, ")
                End If
            Else
                strSql.AppendLine(" UH.TENSO_FL, ")
            End If
            strSql.AppendLine(" UH.SEIQ_FL, ")
            strSql.AppendLine(" UH.YAYOI_IMPORT_NO, ")
            strSql.AppendLine(" UH.TOTAL_KIN, ")
            strSql.AppendLine(" UH.LINE_CNT, ")
            ' Concatenating the enum writes its numeric value, quoted, into LOG_FL. For example, a
            ' category with value 3 becomes '3' in the SQL.
            strSql.AppendLine(" '" & PI_LogKbn & "', ")
            ' TRK_YMD keeps the source row's registration time, while the next two columns record
            ' the time of this logging call. This lets a log row show both when the sale was
            ' entered and when it was logged.
            strSql.AppendLine(" UH.TRK_YMD, ")
            strSql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            strSql.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")
            ' For a Delete log, INPMAN records the current operator from gstrInpMan. For any other
            ' category, it keeps the operator already stored on the source header.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSql.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "', ")
            Else
                strSql.AppendLine(" UH.INPMAN, ")
            End If
            strSql.AppendLine(" UH.CNTER ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D11_URI_HD AS UH ")
            strSql.AppendLine("WHERE ")
            ' The data number is an Integer and goes in unquoted; the company code is a string
            ' with its quotes doubled. If no header row matches both, the SELECT yields nothing
            ' and no log row is written.
            strSql.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")
            strSql.AppendLine(" UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL実行
            Com01Err = m_Com01.RunSql(strSql.ToString, 0)

            ' The three failure branches differ only in their message text. Each message names the
            ' data number and update time, so the conflicting or locked row can be found, and the
            ' result stays -255.
            Select Case Com01Err

                Case Com01Def.Com01Err.Ok
                    '復帰値設定
                    Insert_DR11_URI_HD_LOG = 0

                ' A primary key clash means a log row with the same key already exists, for
                ' example when the same header is logged twice with the same PI_MntYmd.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

                ' Any code other than Ok, PrKeyErr or LockErr falls here with a generic failure
                ' message.
                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの追加に失敗しました。" & vbCrLf &
                                "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

            End Select
            '宣言終了
            '終了
            Exit Function

        Catch Ex As Exception
            ' Frame 0 of a new stack trace is the current method, so the message ends with this
            ' class's type name and the method name. The return value stays -255.
            Dim StMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            'メッセージ出力
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        StMethod.GetMethod().ReflectedType.ToString & vbCrLf &
                        StMethod.GetMethod().Name
        Finally
            'ずらさない

        End Try
        ' This line is reached only after the Catch block, so the function returns -255.
        Exit Function

    End Function
#End Region

#Region "売上履歴データ(ボディ)の一括追加"
    '【機能】
    '   売上履歴データ(ボディ)の一括追加
    '【パラメータ】
    '   I 会社コード
    '   I データNo
    '   I ログ区分
    '   I 更新日時
    '   O エラーメッセージ
    '【戻り値】
    '   =0      : 正常
    '   Not 0   : エラー＆警告
    Public Function Insert_DR12_URI_BD_LOG_All(
                                ByVal PI_KaisyaCd As String,
                                ByVal PI_DataNo As Integer,
                                ByVal PI_LogKbn As FKDef.genmLogKbn,
                                ByVal PI_MntYmd As String,
                                ByRef PO_ErrMsg As String
                            ) As Integer

        '初期設定
        Dim Com01Err As Com01Def.Com01Err
        ' The same convention as the header log applies: -255 unless RunSql reports Ok.
        Insert_DR12_URI_BD_LOG_All = -255

        Try
            '初期設定
            PO_ErrMsg = ""
            ' The detail log is built with plain string concatenation. Unlike the header log, it
            ' has no LOG_FL or TENSO_FL column.
            Dim strSql = ""

            'SQL生成
            strSql += "INSERT INTO DR12_URI_BD_LOG ("
            ' The 41 target columns pair by position with the 41 SELECT expressions below. Keep
            ' both lists in step when columns change.
            strSql += " KAISYA_CD, "
            strSql += " DATA_NO, "
            strSql += " MEI_SEQ, "
            strSql += " LINE_NO, "
            strSql += " DENKU_CD, "
            strSql += " JDATA_NO, "
            strSql += " JYU_NO, "
            strSql += " JMEI_SEQ, "
            strSql += " SOUKO_CD, "
            strSql += " HIN_CD, "
            strSql += " HIN_NM1, "
            strSql += " KIKAKU, "
            strSql += " HIN_SYU_CD, "
            strSql += " KAZEI_CD, "
            strSql += " ZEIRIT, "
            strSql += " TANKA_FL, "
            strSql += " IRI_SUR, "
            strSql += " CASE_SUR, "
            strSql += " TANI_JUR, "
            strSql += " SUR, "
            strSql += " TANI_NM, "
            strSql += " JUR, "
            strSql += " TANKA, "
            strSql += " KIN, "
            strSql += " ZEIOFF, "
            strSql += " ZEI, "
            strSql += " IKKATUZEI, "
            strSql += " GENTANKA, "
            strSql += " GENKA, "
            strSql += " GEN_ZEIOFF, "
            strSql += " GEN_ZEI, "
            strSql += " NOUKI_YMD, "
            strSql += " GAI_TANKA, "
            strSql += " GAI_KIN, "
            strSql += " BIKOU, "
            strSql += " CHECK_MK, "
            strSql += " TRK_YMD, "
            strSql += " MNT_YMD, "
            strSql += " CHG_YMD, "
            strSql += " INPMAN, "
            strSql += " CNTER "
            strSql += ") "
            strSql += "SELECT "
            strSql += " UB.KAISYA_CD, "
            strSql += " UB.DATA_NO, "
            strSql += " UB.MEI_SEQ, "
            strSql += " UB.LINE_NO, "
            strSql += " UB.DENKU_CD, "
            strSql += " UB.JDATA_NO, "
            strSql += " UB.JYU_NO, "
            strSql += " UB.JMEI_SEQ, "
            strSql += " UB.SOUKO_CD, "
            strSql += " UB.HIN_CD, "
            strSql += " UB.HIN_NM1, "
            strSql += " UB.KIKAKU, "
            strSql += " UB.HIN_SYU_CD, "
            strSql += " UB.KAZEI_CD, "
            strSql += " UB.ZEIRIT, "
            strSql += " UB.TANKA_FL, "
            strSql += " UB.IRI_SUR, "
            strSql += " UB.CASE_SUR, "
            strSql += " UB.TANI_JUR, "
            strSql += " UB.SUR, "
            strSql += " UB.TANI_NM, "
            strSql += " UB.JUR, "
            strSql += " UB.TANKA, "
            strSql += " UB.KIN, "
            strSql += " UB.ZEIOFF, "
            strSql += " UB.ZEI, "
            strSql += " UB.IKKATUZEI, "
            strSql += " UB.GENTANKA, "
            strSql += " UB.GENKA, "
            strSql += " UB.GEN_ZEIOFF, "
            strSql += " UB.GEN_ZEI, "
            strSql += " UB.NOUKI_YMD, "
            strSql += " UB.GAI_TANKA, "
            strSql += " UB.GAI_KIN, "
            strSql += " UB.BIKOU, "
            strSql += " UB.CHECK_MK, "
            strSql += " UB.TRK_YMD, "
            ' MNT_YMD and CHG_YMD both take PI_MntYmd, so the header and detail log rows from one
            ' operation share a timestamp if the caller passes the same value to both methods.
            strSql += " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql += " '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' The log category is used only to choose INPMAN here. A Delete stores the current
            ' operator, and any other category keeps the detail row's own operator.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSql += " '" & Replace(gstrInpMan, "'", "''") & "', "
            Else
                strSql += " UB.INPMAN, "
            End If
            strSql += " UB.CNTER "
            strSql += "FROM "
            strSql += " D12_URI_BD AS UB "
            strSql += "WHERE "
            ' No MEI_SEQ filter is applied, so every detail line of the data number is copied in
            ' one statement. For example, a sale with three detail lines produces three log rows.
            ' This is why the messages show the sequence as all (全て).
            strSql += " UB.DATA_NO = " & PI_DataNo & " AND "
            strSql += " UB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSql, 0)

            ' The result codes map to messages in the same way as the header log, with the
            ' sequence always shown as all.
            Select Case Com01Err

                Case Com01Def.Com01Err.Ok
                    '復帰値設定
                    Insert_DR12_URI_BD_LOG_All = 0

                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                Case Else
                    PO_ErrMsg = "売上履歴データボディの追加に失敗しました。" & vbCrLf &
                                "(売上履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

            End Select
            '宣言終了
            '終了
            Exit Function

        Catch Ex As Exception
            Dim StMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            'メッセージ出力
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        StMethod.GetMethod().ReflectedType.ToString & vbCrLf &
                        StMethod.GetMethod().Name
        Finally
            'ずらさない

        End Try
        Exit Function

    End Function
#End Region

#Region "売上消込データ(ヘッダ)の削除"
    '【機能】
    '   売上消込データ(ヘッダ)の削除
    '【パラメータ】
    '   I   会社コード
    '   I   データNo
    '   O   エラーメッセージ
    '【戻り値】
    '   =0      : 正常
    '   Not 0   : エラー＆警告
    Private Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String,
                                         ByVal PI_UriDataNo As Integer,
                                         ByRef PO_ErrMsg As String,
                                         Optional ByVal PI_UriMeiSeq As Integer = -1) As Integer

        '初期設定
        Dim Com01Err As Com01Def.Com01Err
        ' The result starts at -255 and becomes 0 only when the delete statement reports Ok.
        Delete_D16_URI_KESI = -255

        Try
            '初期設定
            PO_ErrMsg = ""
            Dim strSql = ""

            'SQL生成
            strSql += "DELETE FROM D16_URI_KESI "
            strSql += "WHERE "
            strSql += " DATA_NO = " & PI_UriDataNo & " AND "
            ' A detail sequence of -1, the default, means no sequence filter. For example, calling
            ' with data number 100 alone removes every reconciliation row for 100, while passing 2
            ' removes only MEI_SEQ 2. A real sequence value of -1 therefore cannot be targeted.
            If PI_UriMeiSeq <> -1 Then
                strSql += " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            End If
            ' The company condition comes last, so each earlier optional clause can end with AND
            ' and the statement stays valid whether or not the sequence filter was added.
            strSql += " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSql, 0)

            ' A delete cannot raise a key clash, so only lock errors and other failures are
            ' handled. Each message includes the sequence number, or all when the -1 sentinel was
            ' used.
            Select Case Com01Err

                Case Com01Def.Com01Err.Ok
                    '復帰値設定
                    Delete_D16_URI_KESI = 0

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                    End If

                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。"
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                    End If

            End Select
            '宣言終了
            '終了
            Exit Function

        Catch Ex As Exception
            Dim StMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            'メッセージ出力
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        StMethod.GetMethod().ReflectedType.ToString & vbCrLf &
                        StMethod.GetMethod().Name
        Finally
            'ずらさない

        End Try
        Exit Function

    End Function

#End Region

#Region "商品マスタの更新"
    '【機能】
    '   商品マスタの更新
    '【パラメータ】
    '   I/O 売残高更新用エンド単価構造体
    '   I   更新日時
    '   O   エラーメッセージ
    '【戻り値】
    '   =0      : 正常
    '   Not 0   : エラー＆警告
    Private Function Update_M52_HIN(ByRef PI_EndTnk As typEndTnk,
                                    ByVal PI_MntYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer

        '初期設定
        Dim Com01Err As Com01Def.Com01Err
        ' The result starts at -255 and becomes 0 only on Ok. PI_EndTnk is passed ByRef but is
        ' only read here.
        Update_M52_HIN = -255

        Try
            '初期設定
            PO_ErrMsg = ""
            Dim strSql = ""

            'SQL生成
            strSql += "UPDATE M52_HIN "
            strSql += "SET "
            ' The struct's price mode selects the column set. A parCase price writes the
            ' ENDU_CASE_* columns, and any other mode writes the plain ENDU_* columns. Both sets
            ' are filled from the same three struct fields, so a single call updates only one set.
            If PI_EndTnk.TANKA_FL = FKDef.genmTankaFl.parCase Then
                strSql += " ENDU_CASE_TNK_NUKI = " & PI_EndTnk.ENDU_TNK_NUKI & ", "
                strSql += " ENDU_CASE_TNK_KOMI = " & PI_EndTnk.ENDU_TNK_KOMI & ", "
                strSql += " ENDU_CASE_DAY = '" & Replace(PI_EndTnk.ENDU_DAY, "'", "''") & "', "
            Else
                strSql += " ENDU_TNK_NUKI = " & PI_EndTnk.ENDU_TNK_NUKI & ", "
                strSql += " ENDU_TNK_KOMI = " & PI_EndTnk.ENDU_TNK_KOMI & ", "
                strSql += " ENDU_DAY = '" & Replace(PI_EndTnk.ENDU_DAY, "'", "''") & "', "
            End If
            ' Every successful update stamps the maintenance time and operator and adds one to
            ' CNTER on the product row.
            strSql += " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "',"
            strSql += " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "',"
            strSql += " CNTER = CNTER + 1 "
            ' There is no trailing space after WHERE, but the next fragment starts with a space,
            ' so the keywords stay separated.
            strSql += "WHERE"
            ' The product row is selected by the code and company code taken from the struct
            ' itself. The per-customer update below takes its company from gstrKaiCd instead.
            strSql += " HIN_CD = '" & Replace(PI_EndTnk.HIN_CD, "'", "''") & "' AND "
            strSql += " KAISYA_CD = '" & Replace(PI_EndTnk.KAISYA_CD, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSql, 0)

            ' An UPDATE cannot raise a key clash, so only lock and generic failures produce
            ' messages, each naming the product code.
            Select Case Com01Err

                Case Com01Def.Com01Err.Ok
                    '復帰値設定
                    Update_M52_HIN = 0

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(商品マスタ　商品コード[" & PI_EndTnk.HIN_CD & "])"

                Case Else
                    PO_ErrMsg = "商品マスタの更新に失敗しました。" & vbCrLf &
                                "(商品マスタ　商品コード[" & PI_EndTnk.HIN_CD & "])"

            End Select
            '宣言終了
            '終了
            Exit Function

        Catch Ex As Exception
            Dim StMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            'メッセージ出力
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        StMethod.GetMethod().ReflectedType.ToString & vbCrLf &
                        StMethod.GetMethod().Name
        Finally
            'ずらさない

        End Try
        Exit Function

    End Function

#End Region

#Region "得意先別商品単価マスタの更新"
    '【機能】
    '   得意先別商品単価マスタの更新
    '【パラメータ】
    '   I/O 売残高更新用エンド単価構造体
    '   I   更新日時
    '   O   エラーメッセージ
    '【戻り値】
    '   =0      : 正常
    '   Not 0   : エラー＆警告
    Private Function Update_M54_TOKSK_HIN_TNK(ByRef PI_EndTnk As typEndTnk,
                                              ByVal PI_MntYmd As String,
                                              ByRef PO_ErrMsg As String) As Integer

        '初期設定
        Dim Com01Err As Com01Def.Com01Err
        ' The same -255 default applies, and only Ok sets the result to 0.
        Update_M54_TOKSK_HIN_TNK = -255

        Try
            '初期設定
            PO_ErrMsg = ""
            Dim strSql = ""

            'SQL生成
            strSql += "UPDATE M54_TOKSK_HIN_TNK "
            strSql += "SET "
            ' The plain ENDU_* columns are always written here, whatever the price mode. In this
            ' table the mode is part of the WHERE clause instead, so case and unit prices are
            ' separate rows.
            strSql += " ENDU_TNK_NUKI = " & PI_EndTnk.ENDU_TNK_NUKI & ", "
            strSql += " ENDU_TNK_KOMI = " & PI_EndTnk.ENDU_TNK_KOMI & ", "
            strSql += " ENDU_DAY = '" & Replace(PI_EndTnk.ENDU_DAY, "'", "''") & "', "
            strSql += " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql += " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            ' CNTER is incremented on each update of the matched row, alongside the maintenance
            ' time and operator.
            strSql += " CNTER = CNTER + 1 "
            strSql += "WHERE "
            ' A row is identified by customer code, product code, price mode and company. If the
            ' combination has no row, nothing is updated.
            strSql += " TOKSK_CD = '" & Replace(PI_EndTnk.TOKSK_CD, "'", "''") & "' AND "
            strSql += " HIN_CD = '" & Replace(PI_EndTnk.HIN_CD, "'", "''") & "' AND "
            ' The price mode enum is concatenated as its numeric value, unquoted, so it is
            ' compared as a number.
            strSql += " TANKA_FL = " & PI_EndTnk.TANKA_FL & " AND "
            ' The company code comes from the global gstrKaiCd and not from PI_EndTnk.KAISYA_CD,
            ' unlike the product master update.
            strSql += " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSql, 0)

            ' Lock errors and other failures both name the customer and product codes in the
            ' message, and the result stays -255.
            Select Case Com01Err

                Case Com01Def.Com01Err.Ok
                    '復帰値設定
                    Update_M54_TOKSK_HIN_TNK = 0

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]　商品コード[" & PI_EndTnk.HIN_CD & "])"

                Case Else
                    PO_ErrMsg = "得意先別商品単価マスタの更新に失敗しました。" & vbCrLf &
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]　商品コード[" & PI_EndTnk.HIN_CD & "])"

            End Select
            '宣言終了
            '終了
            Exit Function

        Catch Ex As Exception
            Dim StMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            'メッセージ出力
            PO_ErrMsg = Ex.Message & vbCrLf & vbCrLf &
                        StMethod.GetMethod().ReflectedType.ToString & vbCrLf &
                        StMethod.GetMethod().Name
        Finally
            'ずらさない

        End Try
        ' This line is reached only after an exception has been caught, and the function returns
        ' -255 with the exception text in PO_ErrMsg.
        Exit Function

    End Function

#End Region

    '2020/09/01 ADD END

End Class
