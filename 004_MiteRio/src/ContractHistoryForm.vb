' Designer-generated partial of a form built on FRM_COM01_001 that shows one contract's history
' record in read-only labels: product, period, amounts, totals, memo, delivery site, address,
' phone and fax, area, department and subject. The fields below are the form's controls, wired
' with WithEvents so handlers elsewhere in the class can attach through Handles clauses. The class
' also holds string keys for spreadsheet cell styles, the current display mode, a 1-based history
' position, and a bold and a regular font. Its one public event, AfterBgwKick, lets outside code
' subscribe through AddHandler or Handles.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup runs only when disposing is True and the designer created a component
        ' container. On the finalizer path, disposing is False, so components is not touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, even when components is Nothing, so FRM_COM01_001
        ' still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope lets other code in the same assembly reach these controls directly. Renaming a
    ''' field also requires updating every Handles clause and designer reference that uses it.
    ''' </summary>
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblKikanYmFrom As System.Windows.Forms.Label
    Friend WithEvents lblKikaku As System.Windows.Forms.Label
    Friend WithEvents lblHinNm1 As System.Windows.Forms.Label
    Friend WithEvents lblHinCd As System.Windows.Forms.Label
    Friend WithEvents lblKikanYmTo As System.Windows.Forms.Label
    Friend WithEvents lblKin As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka_Title As System.Windows.Forms.Label
    Friend WithEvents lblSumKin As System.Windows.Forms.Label
    Friend WithEvents lblSumKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_8 As System.Windows.Forms.Panel
    Friend WithEvents lblKenmei As System.Windows.Forms.Label
    Friend WithEvents lblTokskTno As System.Windows.Forms.Label
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents lblBusyo_Title As System.Windows.Forms.Label
    Friend WithEvents lblTiku_Title As System.Windows.Forms.Label
    Friend WithEvents lblTikuCd As System.Windows.Forms.Label
    Friend WithEvents lblBusyoNm As System.Windows.Forms.Label
    Friend WithEvents lblTikuNm As System.Windows.Forms.Label
    Friend WithEvents lblBusyoCd As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblFaxNo As System.Windows.Forms.Label
    Friend WithEvents lblTelFaxNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblTelNo As System.Windows.Forms.Label
    Friend WithEvents lblAdr_Title As System.Windows.Forms.Label
    Friend WithEvents lblAdr2 As System.Windows.Forms.Label
    Friend WithEvents lblPostNo As System.Windows.Forms.Label
    Friend WithEvents lblAdr1 As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_4 As System.Windows.Forms.Panel
    Friend WithEvents lblNounyuNm2 As System.Windows.Forms.Label
    Friend WithEvents lblNounyu_Title As System.Windows.Forms.Label
    Friend WithEvents lblNounyuNm1 As System.Windows.Forms.Label
    Friend WithEvents lblNounyuCd As System.Windows.Forms.Label
    Friend WithEvents lblZei As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd As System.Windows.Forms.Label
    Friend WithEvents lblGenZeioff As System.Windows.Forms.Label
    Friend WithEvents lblSur As System.Windows.Forms.Label
    Friend WithEvents lblKeijoDD As System.Windows.Forms.Label
    Friend WithEvents lblGentanka As System.Windows.Forms.Label
    Friend WithEvents lblTanka As System.Windows.Forms.Label
    Friend WithEvents lblTaniNm As System.Windows.Forms.Label
    Friend WithEvents lblKaisu As System.Windows.Forms.Label
    Friend WithEvents lblArari As System.Windows.Forms.Label
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblKazeiRm As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou As System.Windows.Forms.Label

#Region "定数定義"
    'スプレッドの列数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 1

    'スプレッドデザイン用
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' Each constant is a style key for the spreadsheet. The keys must stay distinct, because any
    ''' lookup by name would reach the wrong style if two shared a value.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    ''' <summary>
    ''' This key differs from C_STYLENAME_INTEGER only by its suffix. Edit the two together so they
    ''' keep naming separate styles.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

#End Region

#Region "変数定義"
    'スプレッドのフォーカス制御用
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    'スプレッド偶数行のバックカラー
    'スプレッド表示中の区分
    Private m_Mode As MyMode
    'データNo(契約データ用)
    '呼び出し元Form(のWindowsハンドル)
    '履歴データ
    '履歴データの現在位置(1～)
    Private m_nRirekiPos As Integer
    ''' <summary>
    ''' These are two separate Font objects. The Dispose override above releases only components, so
    ''' these fonts are not among the objects it handles.
    ''' </summary>
    Private m_fntBold As Font
    Private m_fntUnBold As Font
#End Region

    ''' <summary>
    ''' The handler signature comes from the AfterBgwKickEventHandler delegate type. Raising the
    ''' event with RaiseEvent when no handler is attached does nothing, so subscribers are optional.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

End Class
