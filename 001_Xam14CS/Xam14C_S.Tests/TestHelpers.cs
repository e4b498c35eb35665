// 試験用の補助：試験専用のレジストリーとデータベース、モーダル画面の処理
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Mono.Data.Sqlite;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace Xam14C_S
{
    static class TestEnvironment
    {
        // HOME is the test host's own (test.runsettings): its registry starts empty each run.
        static TestEnvironment()
        {
            // Mono keeps the current user's registry as files under HOME/.mono/registry.
            string sUserStore = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".mono", "registry");
            // Refuses to go on unless HOME points into the test's own temporary folder, so the
            // delete below can't reach a real user registry.
            if (!sUserStore.StartsWith("/tmp/Xam14C_S.Tests/"))
            {
                throw new InvalidOperationException("Run the tests with test.runsettings: HOME is " + sUserStore);
            }
            // With the registry gone, mdlCommon reads its defaults: mode new and target year 0.
            if (Directory.Exists(sUserStore))
            {
                Directory.Delete(sUserStore, true);
            }
        }

        // A fresh database from Xam14C.sql with the test's rows, and an empty search history.
        public static frmMain ShowMainForm(string sRows)
        {
            string sPath = mdlCommon.GetDBPath();
            // File.Delete does nothing when the file is absent, so the first test needs no special
            // case.
            File.Delete(sPath);
            using (var conn = new SqliteConnection("Data Source=" + sPath))
            {
                conn.Open();
                // Runs the schema script and the test's INSERT statements in one command, so every
                // test starts from the same tables.
                new SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Xam14C.sql")) + sRows, conn).ExecuteNonQuery();
            }
            // The condition history is private static state that outlives each form. It is cleared
            // through reflection; otherwise an earlier test's conditions would narrow this search.
            foreach (string sName in new[] { "pv_lstJoken", "pv_lstJokenValue" })
            {
                ((System.Collections.IList)typeof(mdlCommon).GetField(sName, BindingFlags.NonPublic | BindingFlags.Static).GetValue(null)).Clear();
            }
            var frm = new frmMain();
            frm.Show();
            return frm;
        }

        public static T Find<T>(Control parent, string sName) where T : Control
        {
            // Searches all descendants by name. A missing name throws on the [0] index, and a
            // control of another type fails the cast.
            return (T)parent.Controls.Find(sName, true)[0];
        }

        public static void Search(frmMain frm, string sRadio, string sWord)
        {
            Find<RadioButton>(frm, sRadio).Checked = true;
            Find<ComboBox>(frm, "cboFreeWord").Text = sWord;
            Find<Button>(frm, "btnGo").PerformClick();
        }

        public static List<string> ResultColumn(frmMain frm, int iColumn)
        {
            var grid = Find<DataGrid>(frm, "dgResult");
            var ds = (System.Data.DataSet)grid.DataSource;
            // Returns an empty list while the grid has never been bound. Otherwise it returns
            // column iColumn of the bound table, each cell converted to text.
            return ds == null ? new List<string>() : ds.Tables[grid.DataMember].Rows.Cast<System.Data.DataRow>().Select(dr => Convert.ToString(dr[iColumn])).ToList();
        }
    }

    // Closes each modal message box and records "caption:text"; hands other dialogs to OnDialog.
    sealed class ModalCloser : IDisposable
    {
        /// <summary>
        /// A Forms timer ticks on the UI thread. It keeps ticking inside the message loop of a
        /// modal dialog, so it can close dialogs opened by a blocking PerformClick.
        /// </summary>
        private readonly Timer tmrClose = new Timer { Interval = 50 };
        public readonly List<string> Messages = new List<string>();
        public Action<Form> OnDialog;

        public ModalCloser()
        {
            tmrClose.Tick += (sender, e) =>
            {
                // The modal forms are copied to a list first, because closing a form changes
                // Application.OpenForms while it is being enumerated.
                foreach (Form frm in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                {
                    // frmOption goes to OnDialog only when a handler is set; otherwise it is
                    // closed like any message box.
                    if (frm is frmOption && OnDialog != null)
                    {
                        OnDialog(frm);
                        continue;
                    }
                    // The message text comes from the message box form's private msgbox_text field
                    // when that field exists, and is empty otherwise. An example entry is
                    // エラー:該当するデータが１件もありません。
                    FieldInfo fldText = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    Messages.Add(frm.Text + ":" + (fldText == null ? "" : fldText.GetValue(frm)));
                    frm.Close();
                }
            };
            tmrClose.Start();
        }

        /// <summary>
        /// Stops the ticks, so dialogs opened in later tests aren't closed or recorded by this
        /// instance.
        /// </summary>
        public void Dispose()
        {
            tmrClose.Dispose();
        }
    }
}
