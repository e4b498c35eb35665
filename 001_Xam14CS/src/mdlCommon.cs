/*
 * Holds the program-wide settings and the history of search conditions, and turns free-word input
 * into SQL. MakeJokenWord splits the input into words and adds one parenthesised WHERE fragment,
 * and that fragment's ? values, to two parallel lists. GetRecords appends every stored fragment
 * with AND after the year filter, binds the values in the same order and shows the rows in the
 * grid. RollbackSQLHistory removes the last fragment, so a search with no hits leaves the earlier
 * conditions as they were. The settings come from the current user's registry when the class is
 * initialised, and frmOption writes them back.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Media;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using DataGridExLib;

namespace Xam14C_S
{
    static class mdlCommon
    {
        //===================================================
        // 履歴情報
        //===================================================
        public struct HISTORYINDEX
        {
            public DateTime dateDate;       // 実施日
            public string sSetName;         // セット名
            public string sDaimonNo;        // 大問番号
            public string sFileID;          // ファイルID
            public string[] sBunrui;        // 旧課程の分類名（8個）
            public string[] sBunruiNew;     // 新課程の分類名（8個）
            public string sHenshu;          // 編集
            public string sKaitou;          // 解答
            public string sNannido;         // 難易度
            public string sHoshiki;         // 解法
            public int iDaimonID;           // 大問ID
            public string sCommonNo;        // 共通番号
            public string sNyushiInfo;      // 入試情報
            public string sMemo;            // メモ
            public string sFindItems;       // 検索項目
        }

        /// <summary>
        /// Registry key under the current user that holds BunruiMode as a string and TargetYear as
        /// an integer. It is read here and written by frmOption.
        /// </summary>
        public const string REG_PATH = @"SOFTWARE\LANRILOR\XAM2014\Chemistry";

        // 分類モード（"old"：旧課程、"new"：新課程）と検索対象年度（0：全年度）。起動時にレジストリから読む
        public static string pb_sBunruiMode = Convert.ToString(Registry.GetValue(@"HKEY_CURRENT_USER\" + REG_PATH, "BunruiMode", null) ?? "new");
        /// <summary>
        /// 0 lets every year through GetRecords' Nendo &gt;= ? filter.
        /// </summary>
        public static int pb_iTargetYear = Convert.ToInt32(Registry.GetValue(@"HKEY_CURRENT_USER\" + REG_PATH, "TargetYear", null) ?? 0);
        public static bool pb_bChangeConfigFlag;    // 検索対象年度を変更した
        public static bool pb_bChangeConfigFlag2;   // 課程を変更した
        public static int pb_iSearchTreeIndex;      // 検索成功の回数（検索ツリーの色分け用）

        // 検索条件の履歴（条件ごとに ? の値を持つ）
        private static readonly List<string> pv_lstJoken = new List<string>();
        /// <summary>
        /// Entry i of this list holds the values for the ? marks of entry i of pv_lstJoken. The two
        /// lists must grow and shrink together.
        /// </summary>
        private static readonly List<string[]> pv_lstJokenValue = new List<string[]>();

        //===================================================
        // データベースのパス（exe と同じフォルダーの Xam14C.mdb）
        //===================================================
        public static string GetDBPath()
        {
            // The tests delete this file and recreate it before each test.
            return Application.StartupPath + "\\Xam14C.mdb";
        }

        //===================================================
        // 接続文字列
        //===================================================
        public static string CreateDBConnStr()
        {
            return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GetDBPath() + ";";
        }

        //===================================================
        // 効果音（exe と同じフォルダーの wav）。鳴らせなくても無視する
        //===================================================
        public static void PlaySound(string sFile)
        {
            try
            {
                // Errors such as a missing or unreadable file are caught below, and the sound is
                // skipped.
                using (var player = new SoundPlayer(Application.StartupPath + "\\" + sFile))
                {
                    player.Play();
                }
            }
            catch (Exception)
            {
            }
        }

        //===================================================
        // 検索条件を履歴に追加
        //
        // 引数：iCase   → 1：メモ、2：大学学部、3：問題文、4：検索分類名
        //       sFreeWord    → フリーワード（空白区切り、"…" は１語）
        //===================================================
        public static void MakeJokenWord(int iCase, string sFreeWord)
        {
            var lstWord = new List<string>();
            // A double-quoted span counts as one word without its quotes; anything else splits on
            // whitespace. For example, pH "置換 反応" C6H6 gives three words: pH, 置換 反応 and C6H6.
            foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(sFreeWord, "\"([^\"]*)\"|(\\S+)"))
            {
                lstWord.Add(m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value);
            }

            string sColumn = "";
            // Table prefix for case 4 only, chosen by curriculum mode.
            string sPrefix = (Operators.CompareString(pb_sBunruiMode, "new", false) == 0) ? "nBunruiIndex" : "oBunruiIndex";
            var lstJoken = new List<string>();
            var lstValue = new List<string>();
            foreach (string sWord in lstWord)
            {
                switch (iCase)
                {
                    case 1:
                        sColumn = "TestLogIndex.TestMemo LIKE ?";
                        break;
                    case 2:
                        sColumn = "FileIndex.NyushiInfo LIKE ?";
                        break;
                    case 3:
                        sColumn = "MainIndex.MondaiText LIKE ?";
                        break;
                    case 4:
                        // ８つの分類名のどれかに含まれる
                        sColumn = "(" + sPrefix + ".bunruiName LIKE ?";
                        for (int index = 1; index <= 7; index = index + 1)
                        {
                            sColumn = sColumn + " OR " + sPrefix + "_" + Conversions.ToString(index) + ".bunruiName LIKE ?";
                        }
                        sColumn = sColumn + ")";
                        break;
                }
                lstJoken.Add(sColumn);
                // One value per ? mark: eight for case 4, one otherwise. The surrounding % makes
                // each match a substring match, so 有機 in case 4 adds %有機% eight times.
                for (int index = 0; index < (iCase == 4 ? 8 : 1); index = index + 1)
                {
                    lstValue.Add("%" + sWord + "%");
                }
            }

            // The words are ANDed. For example, case 3 with pH CH3COOH gives (MainIndex.MondaiText
            // LIKE ? AND MainIndex.MondaiText LIKE ?) with the values %pH% and %CH3COOH%.
            string sJoken = "(" + string.Join(" AND ", lstJoken) + ")";
            if (iCase == 1)
            {
                // Memo conditions filter TestLogIndex in a subquery and keep the main rows whose
                // DaimonNo appears there, so each question appears at most once however many log
                // rows match.
                sJoken = "MainIndex.DaimonNo IN (SELECT TestLogIndex.DaimonNo FROM TestLogIndex WHERE " + sJoken + ")";
            }
            pv_lstJoken.Add(sJoken);
            pv_lstJokenValue.Add(lstValue.ToArray());
        }

        //===================================================
        // 最後の検索条件を取り消す
        //===================================================
        public static void RollbackSQLHistory()
        {
            // At least one condition must be stored, or RemoveAt(-1) throws.
            pv_lstJoken.RemoveAt(pv_lstJoken.Count - 1);
            pv_lstJokenValue.RemoveAt(pv_lstJokenValue.Count - 1);
        }

        //===================================================
        // 全検索条件で抽出し、件数があればグリッドに表示
        //
        // 戻値：検索結果件数
        //===================================================
        public static int GetRecords(clsDataGridEx grid)
        {
            // Fill opens the closed connection itself and closes it again afterwards.
            var oConn = new OleDbConnection(CreateDBConnStr());
            var oDataSet = new DataSet("DS_RESULT");
            string sSql = "SELECT MainIndex.DaimonNo AS 大問番号, FileIndex.NyushiInfo AS 入試情報, FileIndex.Nendo AS 年度, MainIndex.DaimonID AS 大問ID, MainIndex.MondaiText AS 問題文 ";
            if (Operators.CompareString(pb_sBunruiMode, "new", false) == 0)
            {
                // Each mode reads its own saved query. The AS aliases above give the grid its
                // Japanese column headers.
                sSql = sSql + "FROM 検索結果表示用クエリ新課程 ";
            }
            else
            {
                sSql = sSql + "FROM 検索結果表示用クエリ旧課程 ";
            }
            // The year filter comes first, so its value must be the first parameter.
            sSql = sSql + "WHERE FileIndex.Nendo >= ?";
            foreach (string sJoken in pv_lstJoken)
            {
                sSql = sSql + " AND " + sJoken;
            }
            sSql = sSql + " ORDER BY MainIndex.DaimonNo";

            var oAdapter = new OleDbDataAdapter(sSql, oConn);
            // OLE DB binds ? marks by position and ignores the names. The values go in the same
            // order as the SQL: the year, then each condition's values in history order. With a
            // target year of 0 and one pH condition, the parameters are 0 and %pH%.
            oAdapter.SelectCommand.Parameters.AddWithValue("@Nendo", pb_iTargetYear);
            foreach (string[] arrValue in pv_lstJokenValue)
            {
                foreach (string sValue in arrValue)
                {
                    oAdapter.SelectCommand.Parameters.AddWithValue("@Joken", sValue);
                }
            }
            oAdapter.Fill(oDataSet, "t_Result");
            oConn.Close();

            int iRecords = oDataSet.Tables["t_Result"].Rows.Count;
            // With no rows the grid is left bound to the previous data set, so the earlier result
            // stays on screen.
            if (iRecords > 0)
            {
                // The table name t_Result becomes the grid's DataMember, which is what the tests
                // read rows through.
                grid.SetDataBinding(oDataSet, "t_Result");
            }
            return iRecords;
        }
    }
}
