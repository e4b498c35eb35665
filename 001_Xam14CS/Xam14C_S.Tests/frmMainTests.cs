/*
 * Drives the main search window end to end through its controls and checks what a user would see.
 * Each test rebuilds the database from the ROWS fixture with ShowMainForm, then clicks buttons,
 * sets text or sends keys. It then asserts on the result grid's first column, the search tree
 * labels, the keyword combo and the message boxes that ModalCloser closes and records. Search
 * conditions live in static state in mdlCommon, and options live in the per-run registry, so the
 * tests rely on running one at a time.
 */
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;
using static Xam14C_S.TestEnvironment;

namespace Xam14C_S
{
    public class frmMainTests
    {
        /// <summary>
        /// Fixture rows: DaimonNo 1 and 3 contain pH, and all four contain の. Rows 3 and 4 come
        /// from the 2013 file (京都大学), rows 1 and 2 from 2012. Row 3 is the only one with a memo. In
        /// the new curriculum, rows 2 and 3 carry a name containing 有機 (有機化合物). In the old one,
        /// rows 2 and 3 carry 有機化学.
        /// </summary>
        private const string ROWS = @"
INSERT INTO FileIndex VALUES (1, '東京大学 理学部', 2012), (2, '京都大学 工学部', 2013);
INSERT INTO nBunruiIndex VALUES (1, '酸と塩基'), (2, '有機化合物');
INSERT INTO oBunruiIndex VALUES (1, '酸・塩基'), (2, '有機化学');
INSERT INTO MainIndex (DaimonNo, FileID, DaimonID, MondaiText, nBunruiID1, nBunruiID3, oBunruiID1, oBunruiID2) VALUES
 (1, 1, 101, 'CH3COOH の電離平衡と pH', 1, NULL, 1, NULL),
 (2, 1, 102, 'C6H6 の置換反応', NULL, 2, NULL, 2),
 (3, 2, 201, 'CH3COOC2H5 の加水分解と pH', 2, NULL, NULL, 2),
 (4, 2, 202, 'この 文 を 読んで 次の 問い に 答えよ', NULL, NULL, NULL, NULL);
INSERT INTO TestLogIndex VALUES ('2014/01/10 10:00:00', 'セット1', 3, '復習する', '');
";

        /// <summary>
        /// The search tree's top-level labels in display order; newer conditions come first.
        /// </summary>
        private static string[] TreeLabels(frmMain frm)
        {
            return Find<TreeView>(frm, "tvSearch").Nodes.Cast<TreeNode>().Select(n => n.Text).ToArray();
        }

        /// <summary>
        /// A fresh form starts in problem-text mode with an empty search tree, because ShowMainForm
        /// cleared the condition history.
        /// </summary>
        [Fact]
        public void Start_OpensMainWindow()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            {
                Assert.True(frm.Visible);
                Assert.True(Find<RadioButton>(frm, "rdoMondai").Checked);
                Assert.Empty(TreeLabels(frm));
            }
        }

        /// <summary>
        /// One search per mode, against the ROWS fixture. Memo 復習 matches only the log row for
        /// DaimonNo 3. 京都 matches file 2, which gives rows 3 and 4. pH matches rows 1 and 3. 有機 in
        /// the new curriculum matches 有機化合物 on rows 2 and 3. The caption count, the tree label and
        /// the word placed at the top of the combo follow the same result.
        /// </summary>
        [Theory]
        [InlineData("rdoMemo", "復習", ">メモ[復習]", new[] { "3" })]
        [InlineData("rdoDaigaku", "京都", ">大学・学部[京都]", new[] { "3", "4" })]
        [InlineData("rdoMondai", "pH", ">問題文[pH]", new[] { "1", "3" })]
        [InlineData("rdoBunrui", "有機", ">分類名[有機]", new[] { "2", "3" })]
        public void Search_FindsInEachMode(string sRadio, string sWord, string sLabel, string[] arrDaimonNo)
        {
            using (frmMain frm = ShowMainForm(ROWS))
            using (var closer = new ModalCloser())
            {
                Search(frm, sRadio, sWord);

                Assert.Empty(closer.Messages);
                Assert.Equal(arrDaimonNo, ResultColumn(frm, 0));
                Assert.Equal("検索結果：" + arrDaimonNo.Length + "件", Find<DataGrid>(frm, "dgResult").CaptionText);
                Assert.Equal(new[] { sLabel }, TreeLabels(frm));
                Assert.Equal(sWord, Find<ComboBox>(frm, "cboFreeWord").Items[0]);
            }
        }

        /// <summary>
        /// Enter in the combo works like the button and adds a condition to the one before it. pH
        /// gives rows 1 and 3, then CH3COOH narrows them to row 1 only.
        /// </summary>
        [Fact]
        public void Search_ByEnterNarrowsPreviousResult()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            {
                Search(frm, "rdoMondai", "pH");
                var cbo = Find<ComboBox>(frm, "cboFreeWord");
                cbo.Text = "CH3COOH";
                // OnKeyPress is protected, so reflection is the way to raise KeyPress with a
                // carriage return, as the Enter key does.
                typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(cbo, new object[] { new KeyPressEventArgs('\r') });

                Assert.Equal(new[] { "1" }, ResultColumn(frm, 0));
                Assert.Equal(new[] { ">問題文[CH3COOH]", ">問題文[pH]" }, TreeLabels(frm));
            }
        }

        [Fact]
        public void Search_IgnoresBlankInput()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            using (var closer = new ModalCloser())
            {
                // The input is a half-width space, a full-width space and another half-width
                // space. It counts as empty, so there is no message, no tree entry and the grid
                // stays unbound.
                Search(frm, "rdoMondai", " 　 ");

                Assert.Empty(closer.Messages);
                Assert.Empty(TreeLabels(frm));
                Assert.Empty(ResultColumn(frm, 0));
            }
        }

        /// <summary>
        /// Six unquoted words are refused with an error and leave the tree empty. The same six
        /// words inside full-width quotation marks count as one phrase and find row 4.
        /// </summary>
        [Fact]
        public void Search_RefusesSixUnquotedWordsButNotAQuotedPhrase()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            using (var closer = new ModalCloser())
            {
                Search(frm, "rdoMondai", "この 文 を 読んで 次の 問い");
                Assert.Equal(new[] { "エラー:キーワードは5個以下で指定してください。" }, closer.Messages);
                Assert.Empty(TreeLabels(frm));

                Search(frm, "rdoMondai", "“この 文 を 読んで 次の 問い”");
                // Still a single message, so the quoted search raised no new error.
                Assert.Single(closer.Messages);
                Assert.Equal(new[] { "4" }, ResultColumn(frm, 0));
            }
        }

        /// <summary>
        /// Searching again for a condition already in the tree moves its node to the top and runs
        /// no query.
        /// </summary>
        [Fact]
        public void Search_AlreadyInTreeMovesToTopWithoutSearching()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            {
                Search(frm, "rdoMondai", "pH");
                Search(frm, "rdoMondai", "CH3COOH");
                Search(frm, "rdoMondai", "pH");

                // The grid still shows row 1, the result of pH AND CH3COOH. pH alone would have
                // given rows 1 and 3.
                Assert.Equal(new[] { ">問題文[pH]", ">問題文[CH3COOH]" }, TreeLabels(frm));
                Assert.Equal(new[] { "1" }, ResultColumn(frm, 0));
            }
        }

        /// <summary>
        /// A search with no hits shows an error, keeps the previous grid and drops its own
        /// condition. The CH3COOH search after it therefore narrows only pH and gives row 1.
        /// </summary>
        [Fact]
        public void Search_NoHitsGivesMessageAndRollsBack()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            using (var closer = new ModalCloser())
            {
                Search(frm, "rdoMondai", "pH");
                Search(frm, "rdoMondai", "zzz");

                Assert.Equal(new[] { "エラー:該当するデータが１件もありません。" }, closer.Messages);
                Assert.Equal(new[] { "1", "3" }, ResultColumn(frm, 0));
                Assert.Equal(new[] { ">問題文[pH]" }, TreeLabels(frm));

                Search(frm, "rdoMondai", "CH3COOH");
                Assert.Equal(new[] { "1" }, ResultColumn(frm, 0));
            }
        }

        [Fact]
        public void KeywordHistory_NewestFirstAndKeepsTwenty()
        {
            // Adds 21 stored keywords, kw01 to kw21, each with a later date than the one before.
            string sKeys = string.Concat(Enumerable.Range(1, 21).Select(i => string.Format("INSERT INTO KeyIndex VALUES ({0}, 'kw{0:00}', '2013-01-{0:00} 10:00:00');", i)));
            using (frmMain frm = ShowMainForm(ROWS + sKeys))
            using (var closer = new ModalCloser())
            {
                var cbo = Find<ComboBox>(frm, "cboFreeWord");
                Search(frm, "rdoMondai", "pH");
                Assert.Equal(20, cbo.Items.Count);
                // The new word comes first, then the stored keywords newest first. With a cap of
                // 20 entries, kw01 and kw02 fall off the end.
                Assert.Equal(new object[] { "pH", "kw21" }, cbo.Items.Cast<object>().Take(2));
                Assert.DoesNotContain("kw02", cbo.Items.Cast<object>());

                // kw05 matches no problem text; the closer absorbs the no-hit message. The word
                // still moves to the top and becomes the combo text.
                Search(frm, "rdoMondai", "kw05");
                Assert.Equal("kw05", cbo.Items[0]);
                Assert.Equal("kw05", cbo.Text);
            }
        }

        [Fact]
        public void Navigation_MovesCurrentRowAndHoldsAtBothEnds()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            {
                Search(frm, "rdoMondai", "の");
                var grid = Find<DataGrid>(frm, "dgResult");
                // The search for の yields four rows, at indexes 0 to 3. Last goes to 3 and Next
                // stays at 3. First goes to 0 and Previous stays at 0. Next then goes to 1.
                int[] arrExpected = { 3, 3, 0, 0, 1 };
                string[] arrButton = { "btnLast", "btnNext", "btnMoveFirst", "btnMovePre", "btnNext" };
                for (int index = 0; index < arrButton.Length; index++)
                {
                    Find<Button>(frm, arrButton[index]).PerformClick();
                    Assert.Equal(arrExpected[index], grid.CurrentRowIndex);
                }
            }
        }

        [Fact]
        public void HistoryTreeReset_RemovesEveryEmptyBranch()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            {
                var tv = Find<TreeView>(frm, "tvHistory");
                TreeNode a = tv.Nodes.Add("a");
                a.Nodes.Add("a1");
                a.Nodes.Add("a2");
                a.Nodes.Add("a3").Nodes.Add("x");
                tv.Nodes.Add("b").Nodes.Add("b1");
                tv.Nodes.Add("c").Nodes.Add("c1");
                tv.Nodes.Add("d").Nodes.Add("d1").Nodes.Add("y");
                // TreeViewReset is private, so it is called through reflection.
                typeof(frmMain).GetMethod("TreeViewReset", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(frm, null);

                // Second-level nodes without children (a1, a2, b1, c1) are removed. Top-level
                // nodes left empty by that (b, c) go too, so only a/a3 and d/d1 remain.
                Assert.Equal(new[] { "a/a3", "d/d1" }, tv.Nodes.Cast<TreeNode>().SelectMany(n => n.Nodes.Cast<TreeNode>().Select(n2 => n.Text + "/" + n2.Text)));
                Assert.Equal(2, tv.Nodes.Count);
            }
        }

        [Fact]
        public void HelpButton_ReportsMissingTipsFile()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            using (var closer = new ModalCloser())
            {
                Find<Button>(frm, "btnGoHelp").PerformClick();

                // Assert.Single also returns the one message, so its text can be checked. The help
                // file is absent from the test output folder.
                Assert.StartsWith("エラー:ヘルプファイルが見つかりません", Assert.Single(closer.Messages));
            }
        }

        [Fact]
        public void Options_StoreChangesAndPromptForRestart()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            using (var closer = new ModalCloser())
            {
                // The first item under the first menu is the settings command (環境設定) that opens
                // frmOption.
                MenuItem mnuOption = frm.Menu.MenuItems[0].MenuItems[0];
                closer.OnDialog = dlg =>
                {
                    Find<RadioButton>(dlg, "rdoOld").Checked = true;
                    Find<Button>(dlg, "btnOK").PerformClick();
                };
                mnuOption.PerformClick();

                Assert.Equal(new[] { "確認:旧課程で検索するにはプログラムを一旦終了する必要があります。\r\n今すぐ終了してプログラムを再起動しますか？" }, closer.Messages);
                // After the old curriculum is chosen, the registry holds old. The test expects the
                // in-memory mode to still read new once the prompt is closed.
                Assert.Equal("new", mdlCommon.pb_sBunruiMode);
                Assert.Equal("old", Registry.GetValue(@"HKEY_CURRENT_USER\" + mdlCommon.REG_PATH, "BunruiMode", null));

                closer.Messages.Clear();
                closer.OnDialog = dlg =>
                {
                    Find<NumericUpDown>(dlg, "nudTargetYear").Value = 2013;
                    Find<Button>(dlg, "btnOK").PerformClick();
                };
                // Second round: only the target year changes, so only the year prompt appears.
                mnuOption.PerformClick();

                Assert.Equal(new[] { "確認:検索対象年度を反映するにはプログラムを一旦終了する必要があります。\r\n今すぐ終了してプログラムを再起動しますか？" }, closer.Messages);
                Assert.Equal(2013, Registry.GetValue(@"HKEY_CURRENT_USER\" + mdlCommon.REG_PATH, "TargetYear", null));
                // frmOption stores the year in the registry as an integer and never changes
                // pb_iTargetYear.
                Assert.Equal(0, mdlCommon.pb_iTargetYear);
            }
        }

        /// <summary>
        /// In old mode, 有機化学 matches rows 2 and 3. The 2013 year filter drops row 2, which comes
        /// from the 2012 file.
        /// </summary>
        [Fact]
        public void Search_UsesCurriculumAndTargetYearOfSettings()
        {
            using (frmMain frm = ShowMainForm(ROWS))
            {
                mdlCommon.pb_sBunruiMode = "old";
                mdlCommon.pb_iTargetYear = 2013;
                try
                {
                    Search(frm, "rdoBunrui", "有機化学");
                    Assert.Equal(new[] { "3" }, ResultColumn(frm, 0));
                }
                finally
                {
                    // The settings are static, so they are put back to the defaults read from an
                    // empty registry; otherwise later tests would run in old mode.
                    mdlCommon.pb_sBunruiMode = "new";
                    mdlCommon.pb_iTargetYear = 0;
                }
            }
        }
    }
}
