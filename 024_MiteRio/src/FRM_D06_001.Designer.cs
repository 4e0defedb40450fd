using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using jp.co.systemrd.cs.rdfw.dao;
using jp.co.systemrd.cs.rdfw.mfunc;

namespace MiteRio
{
    public partial class FRM_D06_001 : FRM_COM01_001
    {
        internal virtual Ctl_GcColorText txtBusyoNm
        {
            get
            {
                return _txtBusyoNm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtBusyoNm != null)
                {
                    _txtBusyoNm.GotFocus -= GotFocusEventHandler;
                    _txtBusyoNm.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtBusyoNm.KeyDown -= KeyDownEventHandler;
                    _txtBusyoNm.Validating -= ValidatingEventHandler;
                }

                _txtBusyoNm = value;
                if (_txtBusyoNm != null)
                {
                    _txtBusyoNm.GotFocus += GotFocusEventHandler;
                    _txtBusyoNm.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtBusyoNm.KeyDown += KeyDownEventHandler;
                    _txtBusyoNm.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual System.Windows.Forms.Panel pnlHdLine_6
        {
            get
            {
                return _pnlHdLine_6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_6 = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblNounyuGotantou_Sama
        {
            get
            {
                return _lblNounyuGotantou_Sama;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNounyuGotantou_Sama = value;
            }
        }

        internal virtual Ctl_GcColorText txtAdr3
        {
            get
            {
                return _txtAdr3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtAdr3 != null)
                {
                    _txtAdr3.GotFocus -= GotFocusEventHandler;
                    _txtAdr3.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtAdr3.KeyDown -= KeyDownEventHandler;
                    _txtAdr3.Validating -= ValidatingEventHandler;
                }

                _txtAdr3 = value;
                if (_txtAdr3 != null)
                {
                    _txtAdr3.GotFocus += GotFocusEventHandler;
                    _txtAdr3.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtAdr3.KeyDown += KeyDownEventHandler;
                    _txtAdr3.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtNounyuGotantou
        {
            get
            {
                return _txtNounyuGotantou;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtNounyuGotantou != null)
                {
                    _txtNounyuGotantou.GotFocus -= GotFocusEventHandler;
                    _txtNounyuGotantou.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtNounyuGotantou.KeyDown -= KeyDownEventHandler;
                    _txtNounyuGotantou.Validating -= ValidatingEventHandler;
                }

                _txtNounyuGotantou = value;
                if (_txtNounyuGotantou != null)
                {
                    _txtNounyuGotantou.GotFocus += GotFocusEventHandler;
                    _txtNounyuGotantou.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtNounyuGotantou.KeyDown += KeyDownEventHandler;
                    _txtNounyuGotantou.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtAdr4
        {
            get
            {
                return _txtAdr4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtAdr4 != null)
                {
                    _txtAdr4.GotFocus -= GotFocusEventHandler;
                    _txtAdr4.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtAdr4.KeyDown -= KeyDownEventHandler;
                    _txtAdr4.Validating -= ValidatingEventHandler;
                }

                _txtAdr4 = value;
                if (_txtAdr4 != null)
                {
                    _txtAdr4.GotFocus += GotFocusEventHandler;
                    _txtAdr4.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtAdr4.KeyDown += KeyDownEventHandler;
                    _txtAdr4.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual System.Windows.Forms.Label lblNounyuGotantou_Title
        {
            get
            {
                return _lblNounyuGotantou_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNounyuGotantou_Title = value;
            }
        }

        internal virtual System.Windows.Forms.Panel pnlHdLine_5
        {
            get
            {
                return _pnlHdLine_5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_5 = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblAdr_Title
        {
            get
            {
                return _lblAdr_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblAdr_Title = value;
            }
        }

        internal virtual Ctl_GcColorText txtAdr1
        {
            get
            {
                return _txtAdr1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtAdr1 != null)
                {
                    _txtAdr1.GotFocus -= GotFocusEventHandler;
                    _txtAdr1.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtAdr1.KeyDown -= KeyDownEventHandler;
                    _txtAdr1.Validating -= ValidatingEventHandler;
                }

                _txtAdr1 = value;
                if (_txtAdr1 != null)
                {
                    _txtAdr1.GotFocus += GotFocusEventHandler;
                    _txtAdr1.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtAdr1.KeyDown += KeyDownEventHandler;
                    _txtAdr1.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtAdr2
        {
            get
            {
                return _txtAdr2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtAdr2 != null)
                {
                    _txtAdr2.GotFocus -= GotFocusEventHandler;
                    _txtAdr2.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtAdr2.KeyDown -= KeyDownEventHandler;
                    _txtAdr2.Validating -= ValidatingEventHandler;
                }

                _txtAdr2 = value;
                if (_txtAdr2 != null)
                {
                    _txtAdr2.GotFocus += GotFocusEventHandler;
                    _txtAdr2.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtAdr2.KeyDown += KeyDownEventHandler;
                    _txtAdr2.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtPostNo
        {
            get
            {
                return _txtPostNo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtPostNo != null)
                {
                    _txtPostNo.GotFocus -= GotFocusEventHandler;
                    _txtPostNo.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtPostNo.KeyDown -= KeyDownEventHandler;
                    _txtPostNo.Validating -= ValidatingEventHandler;
                }

                _txtPostNo = value;
                if (_txtPostNo != null)
                {
                    _txtPostNo.GotFocus += GotFocusEventHandler;
                    _txtPostNo.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtPostNo.KeyDown += KeyDownEventHandler;
                    _txtPostNo.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual System.Windows.Forms.Panel pnlHdLine_4
        {
            get
            {
                return _pnlHdLine_4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_4 = value;
            }
        }

        internal virtual Ctl_GcColorText txtFaxNo
        {
            get
            {
                return _txtFaxNo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtFaxNo != null)
                {
                    _txtFaxNo.GotFocus -= GotFocusEventHandler;
                    _txtFaxNo.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtFaxNo.KeyDown -= KeyDownEventHandler;
                    _txtFaxNo.Validating -= ValidatingEventHandler;
                }

                _txtFaxNo = value;
                if (_txtFaxNo != null)
                {
                    _txtFaxNo.GotFocus += GotFocusEventHandler;
                    _txtFaxNo.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtFaxNo.KeyDown += KeyDownEventHandler;
                    _txtFaxNo.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtNounyuNm2
        {
            get
            {
                return _txtNounyuNm2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtNounyuNm2 != null)
                {
                    _txtNounyuNm2.GotFocus -= GotFocusEventHandler;
                    _txtNounyuNm2.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtNounyuNm2.KeyDown -= KeyDownEventHandler;
                    _txtNounyuNm2.Validating -= ValidatingEventHandler;
                }

                _txtNounyuNm2 = value;
                if (_txtNounyuNm2 != null)
                {
                    _txtNounyuNm2.GotFocus += GotFocusEventHandler;
                    _txtNounyuNm2.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtNounyuNm2.KeyDown += KeyDownEventHandler;
                    _txtNounyuNm2.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual System.Windows.Forms.Label lblNounyu_Title
        {
            get
            {
                return _lblNounyu_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNounyu_Title = value;
            }
        }

        internal virtual Ctl_GcColorText txtTelNo
        {
            get
            {
                return _txtTelNo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtTelNo != null)
                {
                    _txtTelNo.GotFocus -= GotFocusEventHandler;
                    _txtTelNo.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtTelNo.KeyDown -= KeyDownEventHandler;
                    _txtTelNo.Validating -= ValidatingEventHandler;
                }

                _txtTelNo = value;
                if (_txtTelNo != null)
                {
                    _txtTelNo.GotFocus += GotFocusEventHandler;
                    _txtTelNo.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtTelNo.KeyDown += KeyDownEventHandler;
                    _txtTelNo.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtNounyuNm1
        {
            get
            {
                return _txtNounyuNm1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtNounyuNm1 != null)
                {
                    _txtNounyuNm1.GotFocus -= GotFocusEventHandler;
                    _txtNounyuNm1.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtNounyuNm1.KeyDown -= KeyDownEventHandler;
                    _txtNounyuNm1.Validating -= ValidatingEventHandler;
                }

                _txtNounyuNm1 = value;
                if (_txtNounyuNm1 != null)
                {
                    _txtNounyuNm1.GotFocus += GotFocusEventHandler;
                    _txtNounyuNm1.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtNounyuNm1.KeyDown += KeyDownEventHandler;
                    _txtNounyuNm1.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual Ctl_GcColorText txtNounyuCd
        {
            get
            {
                return _txtNounyuCd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var DropDownOpeningEventHandler = new EventHandler<GrapeCity.Win.Editors.DropDownOpeningEventArgs>(NrmCtrl_DropDownOpening);
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyPressEventHandler = new KeyPressEventHandler(txtNrmCtrl_KeyPress);
                var KeyDownEventHandler = new KeyEventHandler(txtNounyuCd_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNounyuCd_Validating);
                if (_txtNounyuCd != null)
                {
                    _txtNounyuCd.DropDownOpening -= DropDownOpeningEventHandler;
                    _txtNounyuCd.GotFocus -= GotFocusEventHandler;
                    _txtNounyuCd.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtNounyuCd.KeyPress -= KeyPressEventHandler;
                    _txtNounyuCd.KeyDown -= KeyDownEventHandler;
                    _txtNounyuCd.Validating -= ValidatingEventHandler;
                }

                _txtNounyuCd = value;
                if (_txtNounyuCd != null)
                {
                    _txtNounyuCd.DropDownOpening += DropDownOpeningEventHandler;
                    _txtNounyuCd.GotFocus += GotFocusEventHandler;
                    _txtNounyuCd.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtNounyuCd.KeyPress += KeyPressEventHandler;
                    _txtNounyuCd.KeyDown += KeyDownEventHandler;
                    _txtNounyuCd.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton4
        {
            get
            {
                return _DropDownButton4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _DropDownButton4 = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblTelFaxNo_Title
        {
            get
            {
                return _lblTelFaxNo_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTelFaxNo_Title = value;
            }
        }

        internal virtual System.Windows.Forms.Panel pnlHdLine_3
        {
            get
            {
                return _pnlHdLine_3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_3 = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblGotantou_Sama
        {
            get
            {
                return _lblGotantou_Sama;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGotantou_Sama = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblJigyouRm
        {
            get
            {
                return _lblJigyouRm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblJigyouRm = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblTanto_Title
        {
            get
            {
                return _lblTanto_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTanto_Title = value;
            }
        }

        internal virtual Ctl_GcColorText txtGotantou
        {
            get
            {
                return _txtGotantou;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyDownEventHandler = new KeyEventHandler(NrmCtl_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtNrmCtl_Validating);
                if (_txtGotantou != null)
                {
                    _txtGotantou.GotFocus -= GotFocusEventHandler;
                    _txtGotantou.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtGotantou.KeyDown -= KeyDownEventHandler;
                    _txtGotantou.Validating -= ValidatingEventHandler;
                }

                _txtGotantou = value;
                if (_txtGotantou != null)
                {
                    _txtGotantou.GotFocus += GotFocusEventHandler;
                    _txtGotantou.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtGotantou.KeyDown += KeyDownEventHandler;
                    _txtGotantou.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual System.Windows.Forms.Label lblJigyou_Title
        {
            get
            {
                return _lblJigyou_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblJigyou_Title = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblTanRm
        {
            get
            {
                return _lblTanRm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTanRm = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblGotantou_Title
        {
            get
            {
                return _lblGotantou_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGotantou_Title = value;
            }
        }

        internal virtual Ctl_GcColorText txtTanCd
        {
            get
            {
                return _txtTanCd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                var DropDownOpeningEventHandler = new EventHandler<GrapeCity.Win.Editors.DropDownOpeningEventArgs>(NrmCtrl_DropDownOpening);
                var GotFocusEventHandler = new EventHandler(NrmCtl_GotFocus);
                var ModifiedChangedEventHandler = new EventHandler(NrmCtl_ModifiedChanged);
                var KeyPressEventHandler = new KeyPressEventHandler(txtNrmCtrl_KeyPress);
                var KeyDownEventHandler = new KeyEventHandler(txtTanCd_KeyDown);
                var ValidatingEventHandler = new CancelEventHandler(txtTanCd_Validating);
                if (_txtTanCd != null)
                {
                    _txtTanCd.DropDownOpening -= DropDownOpeningEventHandler;
                    _txtTanCd.GotFocus -= GotFocusEventHandler;
                    _txtTanCd.ModifiedChanged -= ModifiedChangedEventHandler;
                    _txtTanCd.KeyPress -= KeyPressEventHandler;
                    _txtTanCd.KeyDown -= KeyDownEventHandler;
                    _txtTanCd.Validating -= ValidatingEventHandler;
                }

                _txtTanCd = value;
                if (_txtTanCd != null)
                {
                    _txtTanCd.DropDownOpening += DropDownOpeningEventHandler;
                    _txtTanCd.GotFocus += GotFocusEventHandler;
                    _txtTanCd.ModifiedChanged += ModifiedChangedEventHandler;
                    _txtTanCd.KeyPress += KeyPressEventHandler;
                    _txtTanCd.KeyDown += KeyDownEventHandler;
                    _txtTanCd.Validating += ValidatingEventHandler;
                }
            }
        }

        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton3
        {
            get
            {
                return _DropDownButton3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _DropDownButton3 = value;
            }
        }

        internal virtual System.Windows.Forms.Panel pnlHdLine_2
        {
            get
            {
                return _pnlHdLine_2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_2 = value;
            }
        }
    }
}
