/*
 * Builds the top screen's menu bar and starts the programs its items point to. It also declares
 * the plain structs that other code fills and passes around. FK01_SetTitleMenu adds three
 * drop-down menus whose items carry a program ID in Tag, leaving out the item for the program
 * named by gstrPgID. FK01_SetMenuItemEnable later finds an item by its exact text and toggles it.
 * FK01_OpenPg looks a program ID up in m_dtC12, checks permission, brings an already shown window
 * forward, runs an exclusive-use check, and only then starts the executable. Each public method
 * collects one error text and shows it in a warning box from its finally block, so callers get no
 * return value or exception.
 */
namespace MiteRio
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System;

	using System.Windows.Forms;
	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	using System.Diagnostics;
	using System.Data.SqlClient;
	using System.Data;

	public sealed partial class FK01
	{
		/// <summary>
		/// Each menu is filled by a loop whose switch maps an index to a caption and a program ID.
		/// A case that leaves the caption empty adds nothing, which is how the separator cases
		/// avoid also adding an item. Example: with gstrPgID equal to "D11", the processing menu
		/// gets eight items and no 売上入力 entry.
		/// </summary>
		public static void FK01_SetTitleMenu(ref MenuStrip PI_MenuStrip)
		{
			//--------------------------------------------------
			//機　能：トップ画面のメニューを設定する
			//引　数：PI_MenuStrip  In トップ画面のメニュー
			//--------------------------------------------------
			string strErrMsg = "";

			try
			{

				// A null menu ends the method quietly: the finally block still runs, but its
				// message is empty, so nothing is shown.
				if (PI_MenuStrip == null)
				{
					return;
				}

				//処理画面
				ToolStripMenuItem MenuItem1 = new ToolStripMenuItem();

				MenuItem1.Text = "処理画面(&N)";

				// The top-level item is added before its children, so it still appears, empty,
				// even when every child is filtered out.
				PI_MenuStrip.Items.Add(MenuItem1);

				for (int i = 0; i <= 8; i++)
				{

					string strText = "";
					string strPgId = "";

					switch (i)
					{
						case 0:
							strText = "見積入力(&J)";
							strPgId = "D01";
							break;
						case 1:
							strText = "受注入力(&J)";
							strPgId = "D06";
							break;
						case 2:
							strText = "売上入力(&U)";
							strPgId = "D11";
							break;
						case 3:
							strText = "発注入力(&H)";
							strPgId = "D21";
							break;
						case 4:
							strText = "仕入入力(&S)";
							strPgId = "D31";
							break;
						case 5:
							strText = "入出庫入力(&K)";
							strPgId = "D41";
							break;
						case 6:
							strText = "生産入力(&K)";
							strPgId = "D61";
							break;
						case 7:
							strText = "請求締切処理(&M)";
							strPgId = "LU10";
							break;
						case 8:
							strText = "支払締切処理(&N)";
							strPgId = "LS10";
							break;
						default:
							strErrMsg = "システムエラーです。（メニューの項目不一致）";
							break;
					}

					if (Strings.StrComp(strText, "", CompareMethod.Binary) != 0)
					{ //項目が未定義以外の場合に処理する
						if (Strings.StrComp(gstrPgID, strPgId, CompareMethod.Binary) != 0)
						{ //登録されているプログラム自身のメニュー項目は登録しない
							ToolStripMenuItem _MenuItem = new ToolStripMenuItem();
							_MenuItem.Text = strText;
							// Tag keeps the program ID so a click handler can pass it on; the
							// caption alone does not carry it.
							_MenuItem.Tag = strPgId;
							MenuItem1.DropDownItems.Add(_MenuItem);
						}
					}
				}

				//帳票類
				MenuItem1 = new ToolStripMenuItem();

				MenuItem1.Text = "帳票類(&P)";

				PI_MenuStrip.Items.Add(MenuItem1);

				for (int i = 0; i <= 16; i++)
				{

					string strText = "";
					string strPgId = "";

					switch (i)
					{
						case 0:
							strText = "見積書(&M)";
							strPgId = "DL01";
							break;
						case 1:
							strText = "納品書(&N)";
							strPgId = "DL11";
							break;
						case 2:
							strText = "注文書(&C)";
							strPgId = "DL21";
							break;
						case 3:
							strText = "請求書(&S)";
							strPgId = "DL18";
							break;
						case 4:
							// The separator is added directly here, and strText stays empty, so
							// the check below adds no item for this index.
							MenuItem1.DropDownItems.Add(new ToolStripSeparator());
							break;
						case 5:
							strText = "海外文書(見積)(&I)";
							strPgId = "DL02";
							break;
						case 6:
							strText = "海外文書(受注)(&K)";
							strPgId = "DL03";
							break;
						case 7:
							strText = "海外文書(売上)(&O)";
							strPgId = "DL12";
							break;
						case 8:
							strText = "海外文書(発注)(&L)";
							strPgId = "DL22";
							break;
						case 9:
							MenuItem1.DropDownItems.Add(new ToolStripSeparator());
							break;


						//管理表
						case 10:
							strText = "見積明細表";
							strPgId = "LU03";
							break;
						case 11:
							strText = "受注明細表";
							strPgId = "LU06";
							break;
						case 12:
							strText = "売上明細表";
							strPgId = "LU01";
							break;

						case 13:
							strText = "発注明細表";
							strPgId = "LS01";
							break;
						case 14:
							strText = "仕入明細表";
							strPgId = "LS03";
							break;

						case 15:
							strText = "入出庫明細表";
							strPgId = "LZ01";
							break;

						case 16:
							strText = "生産明細表";
							strPgId = "LZ62";
							break;

						default:
							strErrMsg = "システムエラーです。（メニューの項目不一致）";
							break;
					}

					if (Strings.StrComp(strText, "", CompareMethod.Binary) != 0)
					{ //項目が未定義以外の場合に処理する
						if (Strings.StrComp(gstrPgID, strPgId, CompareMethod.Binary) != 0)
						{ //登録されているプログラム自身のメニュー項目は登録しない
							ToolStripMenuItem _MenuItem = new ToolStripMenuItem();
							_MenuItem.Text = strText;
							_MenuItem.Tag = strPgId;
							MenuItem1.DropDownItems.Add(_MenuItem);
						}
					}
				}

				//マスタ処理
				MenuItem1 = new ToolStripMenuItem();

				MenuItem1.Text = "マスタ登録(&M)";

				PI_MenuStrip.Items.Add(MenuItem1);

				for (int i = 0; i <= 2; i++)
				{

					string strText = "";
					string strPgId = "";

					switch (i)
					{
						case 0:
							strText = "得意先登録(&T)";
							strPgId = "M32";
							break;
						case 1:
							strText = "仕入先登録(&S)";
							strPgId = "M42";
							break;
						case 2:
							strText = "商品登録(&H)";
							strPgId = "M52";
							break;

						default:
							strErrMsg = "システムエラーです。（メニューの項目不一致）";
							break;
					}

					if (Strings.StrComp(strText, "", CompareMethod.Binary) != 0)
					{ //項目が未定義以外の場合に処理する
						if (Strings.StrComp(gstrPgID, strPgId, CompareMethod.Binary) != 0)
						{ //登録されているプログラム自身のメニュー項目は登録しない
							ToolStripMenuItem _MenuItem = new ToolStripMenuItem();
							_MenuItem.Text = strText;
							_MenuItem.Tag = strPgId;
							MenuItem1.DropDownItems.Add(_MenuItem);
						}
					}
				}

			}
			catch (Exception ex)
			{
				// GetFrame(0) is the frame of this method, so the message names this class and
				// method rather than the place where the exception began.
				StackFrame sf = new StackTrace().GetFrame(0);
				strErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			}
			finally
			{
				if (Strings.StrComp(strErrMsg, "", CompareMethod.Binary) != 0)
				{
					MessageBox.Show(strErrMsg, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				};
			}
		}

		/// <summary>
		/// Searches the top-level items first and then, for menu items, one level of their
		/// drop-down children; deeper items are not reached. Matching is an exact binary comparison
		/// of the whole text, so the caller must include the access-key part, such as
		/// "見積書(&amp;M)". Only the first match changes; if none matches, nothing happens and no
		/// message is shown.
		/// </summary>
		public static void FK01_SetMenuItemEnable(ref MenuStrip PI_MenuStrip, string PI_ItemText, bool PI_Enable)
		{
			//--------------------------------------------------
			//機　能：指定されたトップ画面メニュー文字列の表示を変更する
			//引　数：PI_MenuStrip      In トップ画面のメニュー
			//引　数：PI_ItemText       In トップ画面のメニュー文字列
			//引　数：PI_Enable         In 表示有効/無効
			//--------------------------------------------------
			string strErrMsg = "";

			try
			{
				int i;
				int j;
				bool blnFound = false;

				for (i = 0; i <= PI_MenuStrip.Items.Count - 1; i++)
				{
					// A top-level match sets Enabled and breaks at once, so blnFound is not needed
					// on this path.
					if (Strings.StrComp(PI_MenuStrip.Items[i].Text, PI_ItemText, CompareMethod.Binary) == 0)
					{
						PI_MenuStrip.Items[i].Enabled = PI_Enable;
						break;
					}
					else if (PI_MenuStrip.Items[i] is ToolStripMenuItem)
					{
						ToolStripMenuItem MenuItem1 = (ToolStripMenuItem)PI_MenuStrip.Items[i];

						for (j = 0; j <= MenuItem1.DropDownItems.Count - 1; j++)
						{
							if (Strings.StrComp(MenuItem1.DropDownItems[j].Text, PI_ItemText, CompareMethod.Binary) == 0)
							{
								MenuItem1.DropDownItems[j].Enabled = PI_Enable;
								blnFound = true;
								break;
							}
						}
					}
					// blnFound carries the inner loop's success out, so the outer loop stops after
					// the first child match.
					if (blnFound)
						break;
				}
			}
			catch (Exception ex)
			{
				StackFrame sf = new StackTrace().GetFrame(0);
				strErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			}
			finally
			{
				if (Strings.StrComp(strErrMsg, "", CompareMethod.Binary) != 0)
				{
					MessageBox.Show(strErrMsg, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				};
			}
		}

		/// <summary>
		/// Every early return below still runs the finally block, so any message set before
		/// returning is shown to the user.
		/// </summary>
		public static void FK01_OpenPg(string PI_PgId)
		{
			//--------------------------------------------------
			//機　能：指定されたプログラムを起動する
			//引　数：PI_PgId  In 起動するプログラムID
			//--------------------------------------------------
			string strExePath;
			string strArgs;
			string strEntryPgId;
			string strEntryPgNm;
			bool blnHyoji = false;
			DataRow drPg;
			string strPgNm;
			string strExeNm;
			string strErrMsg = "";
			int iKengen = 0;
			IntPtr hWnd = IntPtr.Zero;

			try
			{
				strErrMsg = "";
				strEntryPgId = "";
				strEntryPgNm = "";

				// A blank or whitespace-only ID returns without a message.
				PI_PgId = PI_PgId.Trim();
				if (Strings.StrComp(PI_PgId, "", CompareMethod.Binary) == 0)
				{
					return;
				}

				//プログラム情報取得
				drPg = m_dtC12.Rows.Find(PI_PgId);
				// The lookup uses m_dtC12's primary key; when no row matches, the method ends here
				// with a message naming the ID.
				if (drPg == null)
				{
					strErrMsg = "指定されたプログラム（ID：" + PI_PgId + "）のプログラム情報が見つかりません";
					return;
				}

				strPgNm = Strings.Trim(Conversions.ToString(drPg["PG_NM"]));
				// The executable name comes from the row's PG_ID, so "D01" gives "FkHb_D01.exe".
				// The name is joined to gstrExeDirNm below.
				strExeNm = "FkHb_" + Conversions.ToString(drPg["PG_ID"]) + ".exe";

				//権限チェック
				if (FK01_GetKengen(PI_PgId, gstrInpMan, ref iKengen, ref strErrMsg) != 0)
				{
					// A nonzero result from FK01_GetKengen returns with whatever message that call
					// put in strErrMsg.
					return;
				}
				// The level read into iKengen above decides use through FK01_Kengen_CanUse.
				if (!FK01_Kengen_CanUse(iKengen))
				{
					strErrMsg = "指定された画面は権限により使用できません";
					return;
				}

				//表示中の画面であれば前面に表示する
				if (FK01_FncCheckHyojiPG(PI_PgId, ref hWnd, ref strErrMsg) == 15)
				{
					// When FK01_FncCheckHyojiPG returns 15, the handle it wrote to hWnd is brought
					// forward and no second process starts.
					FK01_FncToTopGamen(ref hWnd, ref strErrMsg);
					return;
				}

				strExePath = "";
				Com05.Com05_PathBuild(gstrExeDirNm, strExeNm, ref strExePath);
				// The five global values are joined with single spaces, in this fixed order, as
				// the command-line arguments.
				strArgs = gstrKaiCd + " " + gstrInpMan + " " + gstrTanmatu + " " + gstrTanmatuName + " " + gstrTsutiDenpyo;

				//排他チェック
				int iRet = FK01_FncEntry_PGID(PI_PgId, ref strEntryPgId, ref strEntryPgNm, ref strErrMsg, ref blnHyoji);
				// A positive result names the program holding the lock, and blnHyoji picks between
				// the two messages below. A negative result returns with the message set by
				// FK01_FncEntry_PGID.
				if (iRet != 0)
				{
					if (iRet > 0)
					{
						if (blnHyoji)
						{
							strErrMsg = "『" + strEntryPgNm + "』 が表示中のため、\r\n『" + strPgNm + "』 を起動することはできません。";
						}
						else
						{
							strErrMsg = "他の端末で 『" + strEntryPgNm + "』 が起動されているため、\r\nこの端末で 『" + strPgNm + "』 を起動することはできません。";
						}
					}
					return;
				}

				// Process.Start can return null without throwing; in that case any earlier text is
				// kept after the failure line.
				if (Process.Start(strExePath, strArgs) == null)
				{
					strErrMsg = "プログラムの起動に失敗しました。\r\n" + strErrMsg;
				}
			}
			catch (Exception ex)
			{
				StackFrame sf = new StackTrace().GetFrame(0);
				strErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			}
			finally
			{
				if (Strings.StrComp(strErrMsg, "", CompareMethod.Binary) != 0)
				{
					MessageBox.Show(strErrMsg, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Warning);
				};
			}
		}

		/// <summary>
		/// Initialize sets every string to "" and KISU to 0, replacing the nulls a default struct
		/// holds.
		/// </summary>
		public struct gtypHanbInfo
		{
			public string SETL_YMD; //前回締年月日

			public int KISU; //営業期

			public string FROM_YMD;

			public string TO_YMD; //今回締年月日

			public string MON_SIMYMD_1;
			public string MON_SIMYMD_2;
			public string MON_SIMYMD_3;
			public string MON_SIMYMD_4;
			public string MON_SIMYMD_5;
			public string MON_SIMYMD_6;
			public string MON_SIMYMD_7;
			public string MON_SIMYMD_8;
			public string MON_SIMYMD_9;

			public string MON_SIMYMD_10;

			public string MON_SIMYMD_11;

			public string MON_SIMYMD_12;

			public void Initialize()
			{
				this.SETL_YMD = "";
				this.KISU = 0;
				this.FROM_YMD = "";
				this.TO_YMD = "";
				MON_SIMYMD_1 = "";
				MON_SIMYMD_2 = "";
				MON_SIMYMD_3 = "";
				MON_SIMYMD_4 = "";
				MON_SIMYMD_5 = "";
				MON_SIMYMD_6 = "";
				MON_SIMYMD_7 = "";
				MON_SIMYMD_8 = "";
				MON_SIMYMD_9 = "";
				MON_SIMYMD_10 = "";
				MON_SIMYMD_11 = "";
				MON_SIMYMD_12 = "";

			}



		}

		public struct gtypUnyoInfo
		{
			public string PGID;
			public string TAN_CD;
			public string UNYO_KEY;
			public string KEY_NM;
			public string CAPTION;
			public string UNYO_VAL;
			public bool HENKO_OK;
			public bool HYOJI_OK;
			public string BIKOU_1;
			public string BIKOU_2;
			public string BIKOU_3;
			/// <summary>
			/// Only exactly 1 gives true for each integer flag, so 2 or -1 both give false. CAPTION
			/// is not set here and keeps its earlier value.
			/// </summary>
			public void SetItem(string PI_TanCd, string PI_PGID, string PI_Key, string PI_KeyNm, string PI_Val, int PI_HenkoOk, int PI_HyojiOk, string PI_Bikou1 = "", string PI_Bikou2 = "", string PI_Bikou3 = "")
			{
				this.TAN_CD = PI_TanCd;
				this.PGID = PI_PGID;
				this.KEY_NM = PI_KeyNm;
				this.UNYO_KEY = PI_Key;
				this.UNYO_VAL = PI_Val;
				if (PI_HenkoOk == 1)
				{
					this.HENKO_OK = true;
				}
				else
				{
					this.HENKO_OK = false;
				}
				if (PI_HyojiOk == 1)
				{
					this.HYOJI_OK = true;
				}
				else
				{
					this.HYOJI_OK = false;
				}
				this.BIKOU_1 = PI_Bikou1;
				this.BIKOU_2 = PI_Bikou2;
				this.BIKOU_3 = PI_Bikou3;
			}
		}

		public struct gtypCdTxtEditorCharSetting
		{
			public string Format;
			public System.Windows.Forms.ImeMode ImeMode;

			public gtypCdTxtEditorCharSetting(bool PI_PermitKanaHalf, bool PI_PermitKigo)
			{
				// Assigning a fresh value first clears every field before the branches choose
				// Format and ImeMode. The kana flag appends "K" and selects KatakanaHalf,
				// otherwise the IME is disabled, and the symbol flag adds "#". Example: (false,
				// true) gives "Aa9#" with the IME disabled.
				this = new gtypCdTxtEditorCharSetting();
				if (PI_PermitKanaHalf == true && PI_PermitKigo == true)
				{
					this.Format = "Aa9#K";
					this.ImeMode = ImeMode.KatakanaHalf;
				}
				else if (PI_PermitKanaHalf == false && PI_PermitKigo == true)
				{
					this.Format = "Aa9#";
					this.ImeMode = ImeMode.Disable;
				}
				else if (PI_PermitKanaHalf == true && PI_PermitKigo == false)
				{
					this.Format = "Aa9K";
					this.ImeMode = ImeMode.KatakanaHalf;
				}
				else
				{
					this.Format = "Aa9";
					this.ImeMode = ImeMode.Disable;
				};
			}
		}

		public struct gtypSimeYmdChkArgs
		{
			public FKDef.genmSimeType SIME_TYPE;
			public string[] SIME_YMD;
			public string[] KAISYU_CD;
			public string[] KAISYU_NM;
			public string[] KET_MD;
			public string[] KET_KAISYU_CD;
			public string[] KET_KAISYU_NM;

			/// <summary>
			/// SIME_YMD and the two KAISYU arrays get four slots each and the KET_ arrays get two,
			/// all holding null entries. Callers must call Initialize before indexing, since a
			/// default struct has null arrays.
			/// </summary>
			public void Initialize()
			{
				SIME_TYPE = FKDef.genmSimeType.Tuki;
				SIME_YMD = new string[4];
				KAISYU_CD = new string[4];
				KAISYU_NM = new string[4];
				KET_MD = new string[2];
				KET_KAISYU_CD = new string[2];
				KET_KAISYU_NM = new string[2];
			}
		}

		public struct POINTAPI
		{
			public int x;
			public int y;
		}

		public struct RECT
		{
			public int Left;
			public int Top;
			public int Right;
			public int Bottom;
		}

		/// <summary>
		/// C# structs keep their fields in declaration order by default. If this is passed to
		/// native window calls, that order and the int field sizes must stay as they are.
		/// </summary>
		public struct WINDOWPLACEMENT
		{
			public int Length;
			public int flags;
			public int showCmd;
			public POINTAPI ptMinPosition;
			public POINTAPI ptMaxPosition;
			public RECT rcNormalPosition;
		}

		public struct gtypKazei
		{
			public string KAZEI;
			public int ZEIBUN;
			public string ZEIMEI;
			public string ZEIRYK;
			public string ZEIKRYK;
			public int HUKBN;
			public int SIKBN;
			public string SEKOU;
			/// <summary>
			/// Decimal keeps these two rates exact instead of using binary floating point.
			/// </summary>
			public decimal ZEIRIT;
			public decimal TIHOURT;
		}

		public struct gtypNumEditorFormatDigit
		{
			public string Tanka;
			public string IriSur;
			public string CaseSur;
			public string Sur;
			public string Jur;
			public string Nagasa;
			public string Kin;
		}
	}

}
