' Declares part of a Windows form for mapping accounts to the accounting system. It holds the
' debit (Kari) and credit (Kasi) input controls and the caption and guidance-text constants for
' three kinds of split account: bank account type, sales category, and purchase versus processing
' slip. The constants come in groups of three: a title with two numbered suffixes, and a check-box
' explanation with one explanation per split account. Dispose releases the component container
' before the base form cleans up.
Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_C82_002
    Inherits System.Windows.Forms.Form

    ' ------------------------------------------------------------------------------
    '　画面名               :奉行仕訳科目個別設定(C82)
    '　モジュール名         :FRM_C82_002
    ' ------------------------------------------------------------------------------

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Debit-side inputs for department code and second split-account code; the credit side below
    ''' declares the matching pair plus a first split-account code, an auxiliary code and an account
    ''' code.
    ''' </summary>
    Friend WithEvents txtKariBmnCd As Ctl_GcColorText
    Friend WithEvents txtKariBunKmkCd2 As Ctl_GcColorText
    Friend WithEvents txtKasiBmnCd As Ctl_GcColorText
    Friend WithEvents txtKasiBunKmkCd2 As Ctl_GcColorText
    Friend WithEvents txtKasiBunKmkCd1 As Ctl_GcColorText
    Friend WithEvents txtKasiHjoCd As Ctl_GcColorText
    Friend WithEvents txtKasiKmkCd As Ctl_GcColorText
    Friend WithEvents lblKasiBunKmk_SubTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblKasiBunKmk_SubTitle1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Credit-side check boxes, one each for the split, department and auxiliary settings.
    ''' </summary>
    Friend WithEvents chkKasiBunFl As Ctl_ColorCheck
    Friend WithEvents chkKasiBmnFl As Ctl_ColorCheck
    Friend WithEvents chkKasiHjoFl As Ctl_ColorCheck
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtKasiJigyo As Ctl_GcColorText
    Friend WithEvents txtKasiZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKasiGak As Ctl_GcColorText
    Friend WithEvents txtKariZeiKbn As Ctl_GcColorText
    Friend WithEvents txtKariGak As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

    '=========================================================================
    '   定数宣言
    '=========================================================================
    Private Const C_GAMEN_NAME As String = "奉行仕訳科目個別設定"

    '分割科目のタイトル
    Private Const C_BUN_KMK_TITLE_KOZA As String = "口座使用"
    ''' <summary>
    ''' Suffix 1 pairs with the first split-account input and suffix 2 with the second; the sales
    ''' and purchase groups below keep the same 1/2 order.
    ''' </summary>
    Private Const C_BUN_KMK_TITLE_KOZA1 As String = "(当)"      '当座預金
    Private Const C_BUN_KMK_TITLE_KOZA2 As String = "(普)"      '普通預金

    Private Const C_BUN_KMK_TITLE_URI As String = "売上分割"
    Private Const C_BUN_KMK_TITLE_URI1 As String = "(売上A)"
    Private Const C_BUN_KMK_TITLE_URI2 As String = "(売上B)"

    Private Const C_BUN_KMK_TITLE_SIR As String = "加工費仕訳"
    Private Const C_BUN_KMK_TITLE_SIR1 As String = "(仕入)"
    Private Const C_BUN_KMK_TITLE_SIR2 As String = "(加工)"


    '分割科目の説明文
    '口座関連
    Private Const C_BUN_KMK_SETUMEI_KOZA_FL As String = _
        "口座の種類によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    ''' <summary>
    ''' KMK1 and KMK2 texts ask for the account used in the first and second case, in the same 1/2
    ''' order as the title suffixes; each _FL text describes the check box that enables splitting.
    ''' </summary>
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK1 As String = _
        "口座が当座預金の場合の勘定奉行の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_KOZA_KMK2 As String = _
        "口座が普通預金の場合の勘定奉行の科目を入力して下さい"
    '売上関連
    Private Const C_BUN_KMK_SETUMEI_URI_FL As String = _
        "売上区分によって勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK1 As String = _
        "売上区分Ａに仕訳される場合の勘定奉行の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_URI_KMK2 As String = _
        "売上区分Ｂに仕訳される場合の勘定奉行の科目を入力して下さい"
    '仕入関連
    Private Const C_BUN_KMK_SETUMEI_SIR_FL As String = _
        "仕入伝票と加工伝票の勘定科目を別々に設定する場合のみ、チェックをONにします"
    Private Const C_BUN_KMK_SETUMEI_SIR_KMK1 As String = _
        "仕入伝票(加工伝票区分＝仕入)の場合の勘定奉行の科目を入力して下さい"
    Private Const C_BUN_KMK_SETUMEI_SIR_KMK2 As String = _
        "加工伝票(加工伝票区分＝加工)の場合の勘定奉行の科目を入力して下さい"

    '=========================================================================
    '   変数宣言
    '=========================================================================
    '修正可能フラグ

    'その他
    Private m_BunKmkSetumei As typBunKmkSetumei

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the container only on an explicit Dispose call (disposing is True) and only
        ' when one exists; on the finalizer path managed components are left untouched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base Form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
