' Declares the main menu form's message box titles, program ID codes and per-instance state: the
' selected program ID, panel widths, link labels, a DataSet and stored button geometry.
Imports System.Threading
Imports MiteRio.Utility.MenuRireki
Imports MiteRio.Utility.Opelog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Private Const C_MSGBOX_TITLE As String = "メインメニュー"
    Private Const C_MSGBOX_PK_TITLE As String = "ふくろう販売管理"
    Private Const C_MODULE_NAME As String = "frmSysteMenu" ' ﾓｼﾞｭｰﾙ

    ''' <summary>
    ''' Program IDs are fixed short code strings of two to four characters.
    ''' </summary>
    Private Const C_PGID_YAYOI_SETTEI As String = "F21"
    Private Const C_PGID_YAYOI_SAKUSEI As String = "C81"
    Private Const C_PGID_BUGYO_SETTEI As String = "F22"
    Private Const C_PGID_BUGYO_SAKUSEI As String = "C82"
    Private Const C_PGID_BUGYO_I_SETTEI As String = "F23"
    Private Const C_PGID_BUGYO_I_SAKUSEI As String = "C83"
    Private Const C_PGID_DAIJIN_SETTEI As String = "F24"
    Private Const C_PGID_DAIJIN_SAKUSEI As String = "C84"
    Private Const C_PGID_BtoB_JYU_INP As String = "F90"
    Private Const C_PGID_APPROVE As String = "F81"
    Private Const C_PGID_SYUKKA_KENPIN As String = "DL15"
    Private Const C_PGID_GENPIN_HYO As String = "ML71"
    Private Const C_PGID_DB_BACKUP As String = "F15"
    Private Const C_PGID_LICENSE As String = "C02"

    Private mstrPgid As String '　選択されたメニューのプログラムID

#Region "グラフエリア非表示対応 ："
    Private C_npnlDocWidth As Integer '上のドキュメントエリア幅
    ''' <summary>
    ''' Info panel width, kept next to the document area width under the graph area hiding region.
    ''' </summary>
    Private C_npnlInfoWidth As Integer
#End Region
    Private InfoLinkLabel As LinkLabel '便利メニュー・お知らせの為のLinkLabel、TabPage上に貼り付ける。
    Public m_ds As DataSet
    ''' <summary>
    ''' An array of link labels, not one single label like InfoLinkLabel.
    ''' </summary>
    Private ApproveLinkLabel As LinkLabel()
    ''' <summary>
    ''' Size and Point values kept for the buttons tagged D71 and DL21.
    ''' </summary>
    Private m_btnSize_D71 As Size
    Private m_btnSize_DL21 As Size
    Private m_btnPoint_DL21 As Point

    ''' <summary>
    ''' Designer container that holds the form's components.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
