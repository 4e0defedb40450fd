' Holds the designer fields, constants and form-level state of the contract entry screen, which
' inherits a shared base form. The controls hold header inputs, a pair of radio buttons with their
' panel, and a check box. The constants name the Spread cell styles and pair two external program
' ids with their executables. The remaining fields are header records, lookup arrays, pre-save
' values, totals and background-control data, shared by the rest of the class.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Namespace MiteRio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナーで生成されたコード "

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these controls' events, and
    ''' Friend makes them reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents txtKeijoDD As Ctl_GcColorText
    Friend WithEvents txtKaisu As Ctl_GcColorNum
    Friend WithEvents txtArari As Ctl_GcColorNum
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pnlKykUriType As System.Windows.Forms.Panel
    Friend WithEvents radKykUriType_MaeSeiq As Ctl_ColorRadio
    Friend WithEvents radKykUriType_TeikiUri As Ctl_ColorRadio
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblMitLineNo As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblZeirit As System.Windows.Forms.Label
    Friend WithEvents txtZeioff As Ctl_GcColorNum
    Friend WithEvents lblSeqskCd As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkChangeSeiq As Ctl_ColorCheck
#End Region

#Region "定数"
    Private Const C_GAMEN_NAME As String = "契約入力"

    Private Const C_HD_PANEL_HEIGHT As Integer = 21

    'スプレッドの明細1行の行数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 1

    ''' <summary>
    ''' Each program id is paired with its executable name, so the two constants must change
    ''' together.
    ''' </summary>
    Private Const C_TOKMST_PGID As String = "M32"
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"

    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
#End Region

#Region "Style定数"
    ''' <summary>
    ''' These strings are keys for named Spread styles, so each must stay distinct or one style
    ''' would replace another.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"

    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"
    Private Const C_STYLENAME_GENKA As String = "styGenka"
#End Region

#Region "構造体"

#End Region

#Region "ローカル変数"
    'スプレッドの情報を格納
    Dim m_SpdInfo As SpdComm2.gtypSpdInfo

    'フォームを閉じる時にスプレッド幅を保存するか？

    'スプレッドの現在位置行
    'スプレッドの現在位置列

    Dim m_curEditor As Control

    'スプレッドのマウス・スプレッドのマウスダウンした状態なら

    'モード（None,Add,moddify）
    Dim m_Mode As MyMode
    'スプレッドで明細追加したとき追加モードに設定する為の変数
    '権限区分
    Private m_Kengen As typKengen

    Dim m_GamenKyoka As typGamenKyoka

    '日付が変更された時の日付自動参照（ポップアップ）

    Dim m_Target As typTarget

    ''' <summary>
    ''' Each external program has its own permission value, and both start at 0 until assigned.
    ''' </summary>
    Private m_nKyokaKbn_TokMst As Integer
    Private m_nKyokaKbn_HinMst As Integer

    '伝票クラス
    Private m_clsKyk As CLS_D45_Kyk
    '見積クラス
    Private m_clsMit As CLS_D01_Mit
    '得意先クラス
    Private m_clsToksk As CLS_M32_Toksk
    ''' <summary>
    ''' The two header records share one structure, so the form can hold two states of a header at
    ''' once.
    ''' </summary>
    Private m_KykOld As CLS_D45_Kyk.gtypKykHd
    Private m_KykNew As CLS_D45_Kyk.gtypKykHd

    Private m_Toksk As CLS_M32_Toksk.gtypToksk
    Private m_Seqsk As CLS_M32_Toksk.gtypToksk '請求得意先マスタ
    Private m_Hin As FK02.gtypHin_Rec
    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until assigned, so check Is Nothing before
    ''' calling UBound or looping.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei
    Private m_Saiban As FK01.typSaiban
    Private m_Tanto As FK02.gtypTanto_Rec

    '契約の売上タイプ
    Private m_DenkuKyk() As FK07.gtypFK07Denku
    Private m_nDenkuIdx As Integer
    '単位
    Private m_Tani() As FK07.gtypFK07Tani
    '売上税区分用  C_FK14SUB_MEISAIKBN_SYOHI
#Region "49 スプレッドの種類 消費税区分用"
    Private m_KazeiUri() As FK07.gtypFK07Kazei
#End Region

    '登録前の各項目の値
    Private m_PreVal As typPreVal

    '下部（スプレッド表示部分）の集計値
    Private m_BdTotal As typBdTotal

    'Backgroundでの更新処理の制御情報
    Private m_BgKousin As typBgKousinInfo

    'Backgroundでのkick制御情報
    Private m_BgKick_WithWait As typBgKickInfo
    ''' <summary>
    ''' The with-wait and no-wait kicks keep separate control records, so they don't overwrite each
    ''' other's state.
    ''' </summary>
    Private m_BgKick_NoWait As typBgKickInfo

    Private m_KjnDate As typKjnDate

    Private m_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    Private m_FK08UriTnkArg As FK08.gtypFK08UriTnkArg

#End Region

    ''' <summary>
    ''' Sleep blocks the calling thread for the given milliseconds, so calling it on the UI thread
    ''' freezes painting and input for that time.
    ''' </summary>
    Private Declare Ansi Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

End Class
End Namespace
