' Declares the designer-generated part of a form built on FRM_COM01_001: search inputs, a FarPoint
' spreadsheet with several sheets, a cell-report object, and the constants and fields that
' describe its Excel output. Excel sheet names, row and column counts, and the name of a
' conversion macro workbook are fixed here as constants. The per-report layout values are kept in
' separate fields. The Dispose override releases the designer's component container before handing
' off to the base form.
Imports GrapeCity.Win.Editors
Imports PrmCon = Advance.Ctl01.ctlCon01

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RegularSalesScheduleForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Holds designer-created components. It may be Nothing, which is why Dispose checks it before
    ''' releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents PrintTargetComboBox As Ctl_GcColorCombo
    ''' <summary>
    ''' One spreadsheet control hosts spd1_Sheet1, ContractNoSheet, spd1_Toksk and ProductSheet, all
    ''' declared below as SheetView fields.
    ''' </summary>
    Friend WithEvents SalesPlanSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents txtUriYmFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtUriYmTo As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label7 As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label6 As Label
    Friend WithEvents ContractNoToBox As Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents ContractNoFromBox As Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblDenNo_Title As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents ContractNoSheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents spd1_Toksk As FarPoint.Win.Spread.SheetView
    Friend WithEvents ProductSheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents BusinessComboBox As Ctl_GcColorCombo
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox

    ''' <summary>
    ''' Cell style names, kept as constants so every place that creates or looks up a style uses the
    ''' same key.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    Private Const C_KYKINP_PGID As String = "D45"
    Private Const C_KYKINP_EXENAME As String = "FkHb_D45.exe"

    Private Const C_XLS_SHEET_NM As String = "定期売上予定表"

    Private Const C_XLS_SHEET_NM_KYKNO As String = "定期売上予定表_契約No"
    Private Const C_XLS_SHEET_NM_TOKSK As String = "定期売上予定表_得意先"
    Private Const C_XLS_SHEET_NM_HIN As String = "定期売上予定表_商品"

    ''' <summary>
    ''' Fixed layout defaults for the report design: start row 9, 15 columns, 46 rows per page and
    ''' 38 detail entries.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 15
    Private Const C_DSN_PAGEROW As Integer = 46
    Private Const C_DSN_MEI_CNT As Integer = 38

    ''' <summary>
    ''' The leading backslash makes this form a valid path only when it is appended to a folder that
    ''' has no trailing separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM = "gSubConvert_FromVBReport"

    Private m_mode As MyMode
    Private _kykInpPermissionKind As Integer
    Private m_exePath_KykInp As String

    Private m_ds As DataSet
    Private m_xlsOutRowCount As Integer

    Public m_ExcelTemplateNm As String

    '帳票設定情報
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' Working layout values, paired with the C_DSN_ constants above, along with the sheet name for
    ''' the current output.
    ''' </summary>
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_MeiCnt As Integer
    Private m_Design_ShtNm As String

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the Dispose call when components is Nothing, so a form with no container
        ' does not throw here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether or not disposing is True, so the inherited form's cleanup
        ' always takes place.
        MyBase.Dispose(disposing)
    End Sub
End Class
