/*
 * Declares the private control fields of a Windows Forms dialog: the partial class FRM_LS04_002
 * derives from Form and carries the Visual Basic DesignerGenerated attribute. The fields cover a
 * tab control with five pages, panels, labels, buttons, GrapeCity editor components and the
 * project's own Ctl_ combo, text, code box, date, number, check and radio controls. They also
 * include a FarPoint spread with two sheet views and a context menu. Only declarations appear
 * here, so every field stays null until another part of the class assigns it, and no control may
 * be used before then.
 */
using Microsoft.VisualBasic;
using System.Windows.Forms;
using GrapeCity.Win.Editors;
using System.Security.Cryptography;
using System.Resources;
namespace MiteRio
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class FRM_LS04_002 : System.Windows.Forms.Form
	{

		/// <summary>
		/// Component container field of the usual Windows Forms designer pattern; like every field
		/// here it is null until assigned.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Label _Label2;
		/// <summary>
		/// The three Ctl_GcColorCombo fields _cboKey1, _cboKey2 and _cboKey3 are not declared in
		/// number order; _cboKey2 comes after _Panel1.
		/// </summary>
		private Ctl_GcColorCombo _cboKey1;
		private Ctl_GcColorCombo _cboKey3;
		private System.Windows.Forms.Panel _Panel1;
		private Ctl_GcColorCombo _cboKey2;
		/// <summary>
		/// _TabPage1 through _TabPage5 are separate fields spread over the list, with pages 2, 4
		/// and 5 declared further down next to _Panel2.
		/// </summary>
		private System.Windows.Forms.TabControl _tab1;
		private System.Windows.Forms.TabPage _TabPage1;
		private System.Windows.Forms.TabPage _TabPage3;
		private System.Windows.Forms.Button _btnCancel;
		private System.Windows.Forms.Button _btnOk;
		private System.Windows.Forms.Label _Label21;
		private System.Windows.Forms.Label _Label43;
		private System.Windows.Forms.Label _Label44;
		private System.Windows.Forms.Label _Label45;
		private System.Windows.Forms.Label _Label40;
		private System.Windows.Forms.Label _Label39;
		private System.Windows.Forms.Label _Label38;
		/// <summary>
		/// Three buttons sharing the _btnHozon prefix, declared next to each other.
		/// </summary>
		private System.Windows.Forms.Button _btnHozonSakujo;
		private System.Windows.Forms.Button _btnHozonUwagaki;
		private System.Windows.Forms.Button _btnHozonNamae;
		private Ctl_GcColorCombo _cboPrinter;
		/// <summary>
		/// Each _txtSirskKbn text field from 1 to 5 has a Label with the same number in
		/// _lblSirskKbnNm, and the _Sir code boxes _txtSirBnrCd1 to _txtSirBnrCd5 follow the same
		/// numbering.
		/// </summary>
		private Ctl_GcColorText _txtSirskKbn1;
		private System.Windows.Forms.Label _lblSirskKbnNm1;
		private System.Windows.Forms.Label _lblSirBnrNm1;
		private Ctl_GcCdBox _txtSirBnrCd1;
		private System.Windows.Forms.Label _lblSirskKbnNm5;
		private Ctl_GcColorText _txtSirskKbn5;
		private System.Windows.Forms.Label _lblSirskKbnNm4;
		private Ctl_GcColorText _txtSirskKbn4;
		private System.Windows.Forms.Label _lblSirskKbnNm3;
		private Ctl_GcColorText _txtSirskKbn3;
		private System.Windows.Forms.Label _lblSirskKbnNm2;
		private Ctl_GcColorText _txtSirskKbn2;
		private Ctl_GcColorCombo _cboSirJigyou;
		private System.Windows.Forms.Label _Label63;
		private Ctl_GcColorText _txtTokSime;
		private System.Windows.Forms.Label _lblSirTanRm;
		private System.Windows.Forms.Label _lblSirBukaRm;
		/// <summary>
		/// _txtSirTanCd and _txtSirBukaCd are Ctl_GcCdBox code boxes, each matched by a label
		/// ending in Rm declared just above.
		/// </summary>
		private Ctl_GcCdBox _txtSirTanCd;
		private Ctl_GcCdBox _txtSirBukaCd;
		private System.Windows.Forms.Label _Label74;
		private System.Windows.Forms.Panel _pnlTab3;
		private Ctl_ColorCheck _chkKaiPage;
		/// <summary>
		/// GrapeCity GcShortcut component held as a field like the controls.
		/// </summary>
		private GrapeCity.Win.Editors.GcShortcut _GcShortcut1;
		private System.Windows.Forms.TabPage _TabPage2;
		private System.Windows.Forms.TabPage _TabPage4;
		private System.Windows.Forms.TabPage _TabPage5;
		private System.Windows.Forms.Panel _Panel2;
		/// <summary>
		/// _chkSouGokeiOn sits apart from the numbered check boxes _chkGokeiOn1 to _chkGokeiOn3
		/// declared below.
		/// </summary>
		private Ctl_ColorCheck _chkSouGokeiOn;
		private System.Windows.Forms.Label _Label52;
		private System.Windows.Forms.Label _lblLineCount;
		private System.Windows.Forms.Label _Label50;
		private System.Windows.Forms.Label _Label27;
		private System.Windows.Forms.Label _Label28;
		private System.Windows.Forms.Label _Label29;
		private System.Windows.Forms.Label _Label30;
		private Ctl_ColorCheck _chkGokeiOn3;
		private Ctl_ColorCheck _chkGokeiOn2;
		private Ctl_ColorCheck _chkGokeiOn1;
		private System.Windows.Forms.Panel _pnlTab2;
		private System.Windows.Forms.Label _Label49;
		private System.Windows.Forms.Panel _pnlKoumokuGoukei;
		private System.Windows.Forms.Label _lblKoumokuGoukei;
		/// <summary>
		/// One FpSpread control with two SheetView fields, _Sheet1 and _Sheet2, named after it.
		/// </summary>
		private FarPoint.Win.Spread.FpSpread _spdOutputItem;
		private FarPoint.Win.Spread.SheetView _spdOutputItem_Sheet1;
		private FarPoint.Win.Spread.SheetView _spdOutputItem_Sheet2;
		/// <summary>
		/// These column buttons, together with _btnDelColumn further down, sit beside the spread
		/// fields in the declaration list.
		/// </summary>
		private System.Windows.Forms.Button _btnMoveLeft;
		private System.Windows.Forms.Button _btnAddColumn;
		private System.Windows.Forms.Button _btnMoveRight;
		private System.Windows.Forms.Button _btnSelectOutput;
		private System.Windows.Forms.Panel _pnl6;
		private Ctl_GcColorText _txtDesignSheetNm;
		private System.Windows.Forms.Button _btnShowDesignXls;
		private System.Windows.Forms.Label _Label51;
		private System.Windows.Forms.Label _Label46;
		private System.Windows.Forms.Button _btnDelColumn;
		/// <summary>
		/// Context menu with three ToolStripMenuItem fields declared right after it.
		/// </summary>
		private System.Windows.Forms.ContextMenuStrip _ContextMenuStrip1;
		private System.Windows.Forms.ToolStripMenuItem _menuItemToLeft;
		private System.Windows.Forms.ToolStripMenuItem _menuItemToRight;
		private System.Windows.Forms.ToolStripMenuItem _menuItemChange;
		private Ctl_GcColorCombo _cboJoken;
		private System.Windows.Forms.Label _lblSyukeiType;
		private System.Windows.Forms.Label _Label47;
		private System.Windows.Forms.Label _Label4;
		private Ctl_GcCdBox _txtSirBnrCd3;
		private Ctl_GcCdBox _txtSirBnrCd2;
		private System.Windows.Forms.Label _Label31;
		private System.Windows.Forms.Label _Label48;
		private Ctl_GcCdBox _txtSirBnrCd5;
		private Ctl_GcCdBox _txtSirBnrCd4;
		private System.Windows.Forms.Panel _pnlTab1;
		private Ctl_ColorCheck _chkGetFuriTe;
		/// <summary>
		/// Ctl_GcColorDate fields come in Fr and To pairs, as do _txtTegYmdFr and _txtTegYmdTo
		/// below.
		/// </summary>
		private Ctl_GcColorDate _txtChgYmdTo;
		private Ctl_GcColorDate _txtChgYmdFr;
		private System.Windows.Forms.Label _Label18;
		private System.Windows.Forms.Label _Label26;
		private System.Windows.Forms.Panel _pnlMark;
		/// <summary>
		/// Three Ctl_ColorRadio fields declared right after _pnlMark; these declarations alone do
		/// not set which container holds them.
		/// </summary>
		private Ctl_ColorRadio _radMarkAll;
		private Ctl_ColorRadio _radMarkNasi;
		private Ctl_ColorRadio _radMarkAri;
		private System.Windows.Forms.Label _Label55;
		private Ctl_GcColorCombo _cboKoza;
		private System.Windows.Forms.Label _Label10;
		private System.Windows.Forms.Label _Label36;
		private System.Windows.Forms.Label _Label11;
		private System.Windows.Forms.Label _Label12;
		private Ctl_GcColorDate _txtTegYmdTo;
		/// <summary>
		/// Ctl_GcColorText Fr and To pairs _txtTegNoFr/_txtTegNoTo and _txtDenNoFr/_txtDenNoTo are
		/// interleaved with GrapeCity DropDownButton fields.
		/// </summary>
		private Ctl_GcColorText _txtTegNoFr;
		private Ctl_GcColorText _txtDenNoFr;
		/// <summary>
		/// Six GrapeCity DropDownButton fields numbered 1 to 6 are declared out of order around the
		/// numeric and text fields.
		/// </summary>
		private GrapeCity.Win.Editors.DropDownButton _DropDownButton3;
		private Ctl_GcColorText _txtTegNoTo;
		private Ctl_GcColorText _txtBikou;
		private Ctl_GcColorText _txtDenNoTo;
		private GrapeCity.Win.Editors.DropDownButton _DropDownButton4;
		private Ctl_GcColorDate _txtTegYmdFr;
		private System.Windows.Forms.Label _Label6;
		private System.Windows.Forms.Label _Label82;
		private System.Windows.Forms.Label _Label15;
		private System.Windows.Forms.Label _Label23;
		/// <summary>
		/// Ctl_GcColorNum fields pair as _txtKinFr/_txtKinTo and _txtMihaKinFr/_txtMihaKinTo, with
		/// the Fr halves declared later than the To halves.
		/// </summary>
		private Ctl_GcColorNum _txtMihaKinTo;
		private GrapeCity.Win.Editors.DropDownButton _DropDownButton6;
		private Ctl_GcColorNum _txtKinTo;
		private GrapeCity.Win.Editors.DropDownButton _DropDownButton2;
		private System.Windows.Forms.Label _Label16;
		private System.Windows.Forms.Label _Label8;
		private Ctl_GcColorCombo _cboDenkuRm;
		private System.Windows.Forms.Label _lblInpmanRm;
		private System.Windows.Forms.Label _Label19;
		private System.Windows.Forms.Label _Label9;
		/// <summary>
		/// Code box _txtInpman matches label _lblInpmanRm; the same box-and-Rm-label pattern
		/// repeats for _txtSihskCd, _txtTokskCd, _txtBukaCd and _txtTanCd.
		/// </summary>
		private Ctl_GcCdBox _txtInpman;
		private System.Windows.Forms.Label _Label17;
		private System.Windows.Forms.Label _Label13;
		private System.Windows.Forms.Label _lblTekiyouHukumu;
		private System.Windows.Forms.Label _Label5;
		private System.Windows.Forms.Label _Label32;
		private System.Windows.Forms.Label _Label33;
		private Ctl_GcColorText _txtTekiyou;
		private System.Windows.Forms.Label _lblTekiyouTitle;
		private Ctl_GcColorNum _txtMihaKinFr;
		private GrapeCity.Win.Editors.DropDownButton _DropDownButton5;
		private Ctl_GcColorNum _txtKinFr;
		private GrapeCity.Win.Editors.DropDownButton _DropDownButton1;
		private System.Windows.Forms.Label _Label14;
		/// <summary>
		/// Single Ctl_GcColorDate without an Fr or To partner.
		/// </summary>
		private Ctl_GcColorDate _txtSimeYmd;
		private System.Windows.Forms.Label _lblTanRm;
		private Ctl_GcCdBox _txtSihskCd;
		private System.Windows.Forms.Label _lblSihskRm;
		private Ctl_GcCdBox _txtTokskCd;
		private System.Windows.Forms.Label _lblTokskRm;
		private Ctl_GcColorCombo _cboJigyou;
		private System.Windows.Forms.Label _Label24;
		private System.Windows.Forms.Label _lblBukaRm;
		private Ctl_GcCdBox _txtBukaCd;
		private System.Windows.Forms.Label _Label7;
		private System.Windows.Forms.Label _Label25;
		private Ctl_GcCdBox _txtTanCd;
		private System.Windows.Forms.Label _Label20;
		/// <summary>
		/// Last declared field; the class adds no members after it.
		/// </summary>
		private System.Windows.Forms.Label _lblIriSurTitle;

	}

}
