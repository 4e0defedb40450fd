''' <summary>LU54　伝票リレー一覧</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

#Region "定数定義"
    ''===============================================================================
    '' 定数定義
    ''===============================================================================
    ''スタイル：文字列
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''スタイル：文字列(右寄せ)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ''スタイル：数値（数量)
    Private Const C_STYLENAME_SUR As String = "stySur"
    ''スタイル：数値（単価)
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    ''スタイル：数値（金額）
    Private Const C_STYLENAME_KIN As String = "styKin"

    ''詳細画面用パラメータ
    Private Const C_JYU_PGID As String = "D06"
    ''' <summary>
    ''' Each program ID constant is declared next to an executable file name with the same suffix
    ''' (JYU, URI, HTU, SIR, NSK, KYK, PRD), so the two values form a pair; adding a new detail
    ''' screen means adding both constants together.
    ''' </summary>
    Private Const C_JYU_EXENAME As String = "FkHb_D06.exe"
    Private Const C_URI_PGID As String = "D11"
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"
    Private Const C_HTU_PGID As String = "D21"
    Private Const C_HTU_EXENAME As String = "FkHb_D21.exe"
    Private Const C_SIR_PGID As String = "D31"
    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"
    Private Const C_NSK_PGID As String = "D41"
    Private Const C_NSK_EXENAME As String = "FkHb_D41.exe"
    Private Const C_KYK_PGID As String = "D45"
    Private Const C_KYK_EXENAME As String = "FkHb_D45.exe"
    Private Const C_PRD_PGID As String = "D61"
    Private Const C_PRD_EXENAME As String = "FkHb_D61.exe"

    ' Excel印刷用
    Private Const C_XLS_SHEET_NM_MEI As String = "伝票リレー一覧表"

#End Region

#Region "変数定義"
    '' モード
    Private m_mode As MyMode

    '' データセット
    Private m_ds As DataSet

    ' 権限取得用
    Private m_nKyokaKbn_Jyu As Integer
    ''' <summary>
    ''' These integer fields share their suffixes with the program ID constants above, giving one
    ''' value per screen pair; their default is zero until assigned.
    ''' </summary>
    Private m_nKyokaKbn_Uri As Integer
    Private m_nKyokaKbn_Htu As Integer
    Private m_nKyokaKbn_Sir As Integer
    Private m_nKyokaKbn_Nsk As Integer
    Private m_nKyokaKbn_Kyk As Integer
    Private m_nKyokaKbn_Prd As Integer

    ' 印刷用
#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning Dispose was called
        ' explicitly rather than from finalization; components stays Nothing when the designer
        ' created no components, so the check avoids a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether or not components exist, so the inherited form always
        ' releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

End Class
