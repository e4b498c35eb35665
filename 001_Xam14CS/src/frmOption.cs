/*
 * Shows and saves two search settings, curriculum mode and target year, in a modal dialog. On load
 * it clears both change flags in mdlCommon and fills the controls from the current values. OK
 * writes only the settings that differ to the current user's registry key and raises the matching
 * flag, so that after the dialog closes the caller can tell what changed. Cancel closes without
 * writing.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;

namespace Xam14C_S
{
    public partial class frmOption : System.Windows.Forms.Form
    {
        public frmOption()
        {
            InitializeComponent();
        }

        //===================================================
        // 表示時：変更フラグを消し、現在の設定を表示
        //===================================================
        private void frmOption_Load(object sender, EventArgs e)
        {
            // The flags are reset on each opening, so they show only what this visit's OK changed.
            mdlCommon.pb_bChangeConfigFlag = false;
            mdlCommon.pb_bChangeConfigFlag2 = false;
            // Any mode other than exactly "old" (case-sensitive comparison) shows as the new
            // curriculum.
            rdoOld.Checked = Operators.CompareString(mdlCommon.pb_sBunruiMode, "old", false) == 0;
            rdoNew.Checked = !rdoOld.Checked;
            // The year must lie in the spinner's range of 0 to 2099, or setting Value throws.
            nudTargetYear.Value = mdlCommon.pb_iTargetYear;
        }

        //===================================================
        // OK：変更された設定を保存し、変更フラグを立てる
        //===================================================
        private void btnOK_Click(object sender, EventArgs e)
        {
            string sBunruiMode = rdoOld.Checked ? "old" : "new";

            try
            {
                using (RegistryKey key = Registry.CurrentUser.CreateSubKey(mdlCommon.REG_PATH))
                {
                    // A mode change is stored and also applied in memory at once.
                    if (Operators.CompareString(sBunruiMode, mdlCommon.pb_sBunruiMode, false) != 0)
                    {
                        key.SetValue("BunruiMode", sBunruiMode);
                        mdlCommon.pb_sBunruiMode = sBunruiMode;
                        mdlCommon.pb_bChangeConfigFlag2 = true;
                    }
                    // The year is only stored; pb_iTargetYear keeps its value. For example, with 0
                    // in memory and 2013 chosen, the integer 2013 is written and the flag is set,
                    // but searches still use 0.
                    if (Conversions.ToInteger(nudTargetYear.Value) != mdlCommon.pb_iTargetYear)
                    {
                        key.SetValue("TargetYear", Conversions.ToInteger(nudTargetYear.Value));
                        mdlCommon.pb_bChangeConfigFlag = true;
                    }
                    // 再起動する新しいプロセスが読めるよう、すぐに書き込む
                    key.Flush();
                }
                // Reached only after every write succeeded; on an error the dialog stays open.
                Close();
            }
            catch (Exception ex)
            {
                // Loads ex into the Visual Basic Err object, so Err().Number and Err().Description
                // below describe this exception.
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnOK_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // キャンセル
        //===================================================
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
