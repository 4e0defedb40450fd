/*
 * Entry point for the LZ21 program. A named mutex built from the executable path blocks a second
 * copy from starting. Once it is held, the shared FK01 runtime is initialised under this program's
 * ID, the start is logged, FRM_LZ21_001 runs, and FK01 is finalised. Every exit path, including
 * early returns and exceptions, passes through the finally block. That block shows any message
 * left in strMsg and releases the mutex only when this process acquired it.
 */
using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using System.Threading;
using static MiteRio.ProfitLossQueries;

namespace MiteRio
{
    static class MDL_LZ21_Main
    {
        /// <summary>
        /// Title used by every message box this entry point shows.
        /// </summary>
        public const string C_MSGBOX_TITLE = "商品損益一覧表";
        /// <summary>
        /// Copied into FK01.gstrPgID before FK01_Initialize runs, so the shared runtime starts up
        /// knowing this program's ID.
        /// </summary>
        public const string C_PG_ID = "LZ21";
        /// <summary>
        /// default(Joken) leaves its string fields null until Joken.Initialize is called.
        /// </summary>
        public static Joken m_Joken = default(Joken);
        public static FRM_COM09_001 m_frmSyori = null;
        /// <summary>
        /// Held in a static field so the mutex stays alive for the whole Application.Run call and
        /// can be released in the finally block.
        /// </summary>
        private static System.Threading.Mutex m_mutex;

        [STAThread()]
        public static void Main()
        {
            string strMsg = "";
            bool bolMutex = false;
            string MtxNm;

            try
            {
                // **************************************************
                // メインフォームの表示
                // **************************************************
                {
                    bolMutex = false;
                    // Every backslash is removed because Windows reads a backslash in a mutex name
                    // as a namespace separator; for example "C:\Tools" plus "X.exe" becomes
                    // "C:ToolsX.exe".
                    MtxNm = Microsoft.VisualBasic.Strings.Replace(Application.StartupPath + System.Reflection.Assembly.GetExecutingAssembly().GetName().Name + ".exe", @"\", "", 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
                    m_mutex = new System.Threading.Mutex(false, MtxNm);
                    // A timeout of 0 makes WaitOne return at once; false means another process
                    // already holds the mutex.
                    if (!m_mutex.WaitOne(0, false))
                    {
                        // すでに起動していた場合
                        bolMutex = false;
                        MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        // No form has been run yet, so Main simply falls through to finally, where
                        // bolMutex is false and no release is attempted.
                        Application.Exit();
                    }
                    else
                    {
                        bolMutex = true;

                        Application.EnableVisualStyles();
                        Application.SetCompatibleTextRenderingDefault(false);
                        FK01.gstrPgID = C_PG_ID;


                        // A nonzero result is a failure; the return still runs finally, which
                        // shows any text FK01_Initialize wrote into strMsg and releases the mutex.
                        if (FK01.FK01_Initialize(true, ref strMsg) != 0)
                        {
                            return;
                        }
                        FK01.FK01_WriteOpeLog("起動", "");

                        using (var frm = new FRM_LZ21_001())
                        {
                            // The form's message loop is skipped if its DialogResult is already
                            // Abort after construction; FK01_Finalize still runs either way.
                            if (frm.DialogResult != DialogResult.Abort)
                                Application.Run(frm);
                        }

                        FK01.FK01_Finalize();

                    }
                }
            }


            catch (Exception e)
            {
                // Frame 0 of a new StackTrace is Main itself, so the message always names Main,
                // not the method that threw.
                strMsg = e.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod();
            }
            finally // 終了処理
            {
                if (!string.IsNullOrEmpty(strMsg))
                {
                    MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
                if (bolMutex)
                    m_mutex.ReleaseMutex();
            }
        }
    }
}
