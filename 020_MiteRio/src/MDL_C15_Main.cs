/*
 * Starts the C15 settings program as a single-instance WinForms app. A named mutex built from the
 * executable's folder and assembly name blocks a second copy. FK01 is then initialized with the
 * program ID, a start entry is logged, and the main form runs unless it reports Abort. Any
 * exception text, or a message initialization leaves in strMsg, is shown at the end.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    //********************************************************************************
    //*  運用設定 C15 の起動（FkHb_C15.exe 会社コード 担当者コード 端末ID 端末名）
    //********************************************************************************
    static class MDL_C15_Main
    {
        public const string C_MSGBOX_TITLE = "運用設定";
        public const string C_PG_ID = "C15";
        private static System.Threading.Mutex m_mutex;

        [STAThread()]
        public static void Main()
        {
            string strMsg = "";
            bool bolMutex = false;
            try
            {
                // 同じ場所の同じプログラムは一つだけ起動する
                m_mutex = new System.Threading.Mutex(false, (Application.StartupPath + System.Reflection.Assembly.GetExecutingAssembly().GetName().Name + ".exe").Replace(@"\", ""));
                // A zero timeout returns at once, so a second copy from the same folder exits
                // immediately instead of waiting.
                if (!m_mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                // Ownership is recorded so the finally block releases the mutex only when this
                // process acquired it.
                bolMutex = true;

                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                FK01.gstrPgID = C_PG_ID;
                if (FK01.FK01_Initialize(true, ref strMsg) != 0) return;
                FK01.FK01_WriteOpeLog("起動", "");

                using (FRM_C15_001 frm = new FRM_C15_001())
                {
                    // A form whose constructor set DialogResult to Abort is disposed without ever
                    // being shown.
                    if (frm.DialogResult != DialogResult.Abort) Application.Run(frm);
                }
                FK01.FK01_Finalize();
            }
            catch (Exception e)
            {
                // Frame 0 of a new StackTrace is Main itself, not the method that threw.
                strMsg = e.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod();
            }
            finally
            {
                if (!string.IsNullOrEmpty(strMsg))
                {
                    MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
                if (bolMutex) m_mutex.ReleaseMutex();
            }
        }
    }
}
