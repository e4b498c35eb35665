/*
 * Runs free-word searches over a question database through OLE DB and keeps a history of the
 * keywords used. ZenbunKensaku tidies the text typed into cboFreeWord and builds a label from the
 * checked radio button. It records the keyword in the KeyIndex table, keeps only the newest 20,
 * and reloads the combo box list. JKFreeWord then has the mdlCommon helpers build and run the
 * query into dgResult. Each search that finds rows adds its label to the top of tvSearch, coloured
 * by the running success count. The other members move the grid selection, read history details,
 * prune tvHistory and restart the program after some option changes.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using DataGridExLib;

namespace Xam14C_S
{
    public partial class frmMain : System.Windows.Forms.Form
    {
        // 検索ツリーの表示（モード名の後に語句、"]" で閉じる）
        private const string STR_TREEFREEMEMO = "メモ[";
        /// <summary>
        /// Each tree label is built as "&gt;" + one of these prefixes + the search text + "]".
        /// Labels are compared as whole strings, so changing a prefix stops older labels from
        /// matching as duplicates.
        /// </summary>
        private const string STR_TREEFREEDAIGAKU = "大学・学部[";
        private const string STR_TREEFREEMONDAI = "問題文[";
        private const string STR_TREEFREEBUNRUI = "分類名[";

        // 検索ツリーの色（検索成功の回数で順に使う）
        private static readonly System.Drawing.Color[] pv_arrTreeColor = { System.Drawing.Color.Blue, System.Drawing.Color.Green, System.Drawing.Color.Red, System.Drawing.Color.Purple, System.Drawing.Color.Brown };
        /// <summary>
        /// SetColorSearchTree writes this colour and AddSearchTree reads it, so a node gets
        /// whatever colour the last JKFreeWord call left here.
        /// </summary>
        private System.Drawing.Color pv_colorSearchTree;

        // 現在の検索条件（検索ツリー全体）
        private string pv_sNowJK = "";

        public frmMain()
        {
            InitializeComponent();
        }

        //===================================================
        // フォーカスをダミーに移す
        //===================================================
        private void DelFocus()
        {
            // Moving focus to the hidden dummy control first keeps the grid's current cell from
            // acting on the selection changes that follow.
            this.ActiveControl = txtDummy;
        }

        //===================================================
        // グリッドの選択行
        //===================================================
        private int GetSelectedLine_dbResult(clsDataGridEx grid)
        {
            // The grid's current row is used as the selected line, even if other rows are
            // highlighted.
            return grid.CurrentRowIndex;
        }

        //===================================================
        // 検索結果件数の表示、先頭行を選択
        //===================================================
        private void ShowRecords()
        {
            // The "as" cast gives null when the grid is unbound or bound to something other than a
            // DataSet, and that case is shown as zero records.
            DataSet oDataSet = dgResult.DataSource as DataSet;
            int iRecords = 0;

            if (oDataSet != null)
            {
                // DataMember names the table inside the DataSet that the grid shows, so the count
                // comes from that table alone.
                iRecords = oDataSet.Tables[dgResult.DataMember].Rows.Count;
            }
            dgResult.CaptionText = "検索結果：" + Conversions.ToString(iRecords) + "件";
            // Row 0 is made current and highlighted only when rows exist, so an empty result
            // leaves the selection alone.
            if (iRecords > 0)
            {
                dgResult.CurrentRowIndex = 0;
                dgResult.Select(0);
            }
        }

        //===================================================
        // 検索ツリーに同じ項目があれば一番上へ移す
        //
        // 戻値：あれば true
        //===================================================
        private bool IsExistSearchTree(string sTreeWord)
        {
            // Labels are compared with an ordinal, case-sensitive comparison (false = binary), so
            // ">X[a]" and ">X[A]" count as different searches.
            foreach (TreeNode node in tvSearch.Nodes)
            {
                if (Operators.CompareString(node.Text, sTreeWord, false) == 0)
                {
                    // The node is detached and put back at index 0 rather than copied, so it keeps
                    // its colour. Returning at once avoids going on through a collection that has
                    // just changed.
                    node.Remove();
                    tvSearch.Nodes.Insert(0, node);
                    return true;
                }
            }
            return false;
        }

        //===================================================
        // 検索ツリーの一番上に追加
        //===================================================
        private void AddSearchTree(string sTreeWord)
        {
            // New nodes always go on top, so the tree lists the newest search first.
            TreeNode node = new TreeNode(sTreeWord);
            node.ForeColor = pv_colorSearchTree;
            tvSearch.Nodes.Insert(0, node);
        }

        //===================================================
        // 検索ツリーの色を検索番号で決める
        //===================================================
        private void SetColorSearchTree(int iIndex)
        {
            // Example: an index of 7 gives 7 % 5 = 2, so the third colour is used.
            pv_colorSearchTree = pv_arrTreeColor[iIndex % pv_arrTreeColor.Length];
        }

        //===================================================
        // 検索ツリーの全項目
        //===================================================
        private string GetSearchTreeJK()
        {
            // The labels are joined with no separator. Each label starts with ">" and ends with
            // "]", so the boundaries stay readable in the joined string.
            string sJK = "";

            foreach (TreeNode node in tvSearch.Nodes)
            {
                sJK = sJK + node.Text;
            }
            return sJK;
        }

        //===================================================
        // キーワード履歴に追加（KeyID は最大値＋１）
        //===================================================
        private void Set_KeyIndex(ref string sErrMsg)
        {
            // Gives a new keyword a KeyID one above the current maximum and stamps it with the
            // current time. The result is reported through sErrMsg: empty on success,
            // "number:description" on failure.
            var oConn = new OleDbConnection(mdlCommon.CreateDBConnStr());

            try
            {
                oConn.Open();
                // This read and the insert that follows are separate commands, so each new ID
                // depends on the maximum seen just before.
                var oCommand = new OleDbCommand("SELECT MAX(KeyID) FROM KeyIndex", oConn);
                object oMaxID = oCommand.ExecuteScalar();
                oCommand = new OleDbCommand("INSERT INTO KeyIndex (KeyID, KeyWord, [Date]) VALUES (?, ?, ?)", oConn);
                // MAX over an empty table returns DBNull, which is treated as 0, so the first
                // keyword gets ID 1. If the maximum is 7, the new ID is 8.
                oCommand.Parameters.AddWithValue("@KeyID", (oMaxID is DBNull ? 0 : Conversions.ToInteger(oMaxID)) + 1);
                // The keyword is the trimmed combo box text at the time of the call, so the caller
                // must have put the normalised text in the box first.
                oCommand.Parameters.AddWithValue("@KeyWord", Strings.Trim(cboFreeWord.Text));
                oCommand.Parameters.AddWithValue("@Date", DateTime.Now);
                // OLE DB binds "?" markers by position, so the three parameters must stay in the
                // same order as the columns in the statement.
                oCommand.ExecuteNonQuery();
                oConn.Close();
                sErrMsg = "";
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                oConn.Close();
                // Err() holds the exception passed to SetProjectError, so its number and
                // description describe that failure.
                sErrMsg = Conversions.ToString(Information.Err().Number) + ":" + Information.Err().Description;
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // キーワード履歴の日付を更新
        //===================================================
        private void Set_KeyDate(ref string sErrMsg)
        {
            // Marks an existing keyword as just used by setting its Date to now, so the
            // newest-first ordering brings it to the top. Errors are returned through sErrMsg in
            // the same way as in Set_KeyIndex.
            var oConn = new OleDbConnection(mdlCommon.CreateDBConnStr());

            try
            {
                oConn.Open();
                var oCommand = new OleDbCommand("UPDATE KeyIndex SET [Date]=? WHERE KeyWord=?", oConn);
                // The parameters are added Date first and KeyWord second because OLE DB fills the
                // "?" markers in order: SET [Date]=? comes before WHERE KeyWord=?.
                oCommand.Parameters.AddWithValue("@Date", DateTime.Now);
                oCommand.Parameters.AddWithValue("@KeyWord", Strings.Trim(cboFreeWord.Text));
                // Every row whose KeyWord equals the trimmed text is updated. If the word is not
                // there, nothing changes and no error is raised.
                oCommand.ExecuteNonQuery();
                oConn.Close();
                sErrMsg = "";
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                oConn.Close();
                sErrMsg = Conversions.ToString(Information.Err().Number) + ":" + Information.Err().Description;
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // キーワード履歴を新しい２０件だけ残す
        //
        // 引数：sDatabasePath → データベースのパス
        // 戻値：エラーメッセージ（正常時は空文字）
        //===================================================
        private string Del_KeyIndex(ref string sDatabasePath)
        {
            // Keeps only the 20 most recent keywords by deleting every KeyID after position 20 in
            // the newest-first ordering. It returns "" on success or "number:description" on
            // failure.
            var oConn = new OleDbConnection(mdlCommon.CreateDBConnStr());
            var oDataSet = new DataSet("DS_KEY");
            string sErrMsg = "";

            // The database path is written back through the ref argument before the query runs, so
            // the caller gets it even if the pruning fails.
            sDatabasePath = mdlCommon.GetDBPath();
            try
            {
                oConn.Open();
                // Ties on Date are broken by the higher KeyID, so among keywords with the same
                // time the newer ID is kept.
                var oAdapter = new OleDbDataAdapter("SELECT KeyID FROM KeyIndex ORDER BY [Date] DESC, KeyID DESC", oConn);
                oAdapter.Fill(oDataSet, "t_KeyIndex");
                DataTable oTable = oDataSet.Tables["t_KeyIndex"];
                // The rows are already in newest-first order, so positions 0 to 19 survive.
                // Example: with 23 rows, positions 20, 21 and 22 (the three oldest) are deleted.
                // With 20 rows or fewer the loop does not run.
                for (int index = 20; index < oTable.Rows.Count; index = index + 1)
                {
                    // One DELETE runs per surplus row, each by KeyID, on the same open connection.
                    var oCommand = new OleDbCommand("DELETE FROM KeyIndex WHERE KeyID=?", oConn);
                    oCommand.Parameters.AddWithValue("@KeyID", oTable.Rows[index][0]);
                    oCommand.ExecuteNonQuery();
                }
                oConn.Close();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                oConn.Close();
                sErrMsg = Conversions.ToString(Information.Err().Number) + ":" + Information.Err().Description;
                ProjectData.ClearProjectError();
            }
            return sErrMsg;
        }

        //===================================================
        // キーワード履歴を cboFreeWord の一覧に入れる（新しい順、入力中の語句はそのまま）
        //===================================================
        private void SetKeyWord()
        {
            // Rebuilds the combo box drop-down from KeyIndex in the same newest-first order used
            // for pruning. It puts the user's current text back afterwards.
            var oConn = new OleDbConnection(mdlCommon.CreateDBConnStr());
            var oDataSet = new DataSet("DS_KEY");
            // The text is saved first because clearing Items can change the combo box text.
            string sFreeWord = cboFreeWord.Text;

            try
            {
                // The connection is never opened here. DataAdapter.Fill opens a closed connection
                // itself and closes it again when it finishes.
                var oAdapter = new OleDbDataAdapter("SELECT KeyWord FROM KeyIndex ORDER BY [Date] DESC, KeyID DESC", oConn);
                oAdapter.Fill(oDataSet, "t_KeyIndex");
                oConn.Close();
                cboFreeWord.Items.Clear();
                foreach (DataRow dr in oDataSet.Tables["t_KeyIndex"].Rows)
                {
                    // Each KeyWord is converted to a string, so the list order matches the query
                    // order and the newest keyword is first.
                    cboFreeWord.Items.Add(Conversions.ToString(dr[0]));
                }
                cboFreeWord.Text = sFreeWord;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                oConn.Close();
                MessageBox.Show("(SetKeyWord)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Collects FullPath strings under node into sFullPath, starting at index 0. Level 1 takes
        /// the direct children and level 0 takes the grandchildren. Any other level leaves the
        /// array as it was.
        /// </summary>
        private void GetAllNodes(TreeNode node, int iLebel, ref string[] sFullPath)
        {
            int index;

            try
            {
                // index starts at -1, so the first match grows the array to one element and writes
                // position 0.
                index = -1;
                if (iLebel == 1)
                {
                    foreach (TreeNode node2 in node.Nodes)
                    {
                        index = index + 1;
                        // CopyArray keeps the existing elements while growing the array by one.
                        // Any earlier contents beyond the new size are dropped, so on return the
                        // array holds exactly the collected paths.
                        sFullPath = (string[])Utils.CopyArray(sFullPath, new string[index + 1]);
                        sFullPath[index] = node2.FullPath;
                    }
                }

                else if (iLebel == 0)
                {
                    foreach (TreeNode node2 in node.Nodes)
                    {
                        // Grandchildren are listed child by child, so the paths of one branch stay
                        // together in the result.
                        foreach (TreeNode node3 in node2.Nodes)
                        {
                            index = index + 1;
                            sFullPath = (string[])Utils.CopyArray(sFullPath, new string[index + 1]);
                            sFullPath[index] = node3.FullPath;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(GetAllNodes)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Prunes tvHistory to two levels of real entries. A second-level node with no children is
        /// removed, and then a top-level node with no remaining branches is removed.
        /// </summary>
        private void TreeViewReset()
        {
            int iKeptBranches;
            int iChildren;

            try
            {
                foreach (TreeNode node in new System.Collections.ArrayList(tvHistory.Nodes))
                {
                    iKeptBranches = 0;
                    foreach (TreeNode node2 in new System.Collections.ArrayList(node.Nodes))
                    {
                        iChildren = 0;
                        // Only the direct children of node2 are counted. A count of zero is what
                        // decides whether node2 is removed.
                        foreach (TreeNode node3 in node2.Nodes)
                        {
                            iChildren = iChildren + 1;
                        }
                        if (iChildren == 0)
                        {
                            // The loops go over copies of the Nodes collections, so a removal
                            // skips no node.
                            node2.Remove();
                        }
                        else
                        {
                            iKeptBranches = iKeptBranches + 1;
                        }
                    }
                    // iKeptBranches counts only the second-level nodes that kept children, so a
                    // top-level node whose branches were all empty goes even if it had nodes when
                    // the loop started.
                    if (iKeptBranches == 0)
                    {
                        node.Remove();
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                // Unlike most handlers in this form, this message box uses a Hand icon and an
                // English caption.
                MessageBox.Show("frmMain:TreeViewReset：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // 履歴クリック時のその他の検索情報取得
        //
        // 引数：
        // 　　　 strctHis    → 対象のデータ
        //
        // 戻値： エラーメッセージ（正常時は空文字）
        //===================================================
        private string GetHistoryETC_Info(ref mdlCommon.HISTORYINDEX strctHis)
        {
            // Fills strctHis with the file, classification, difficulty and other details for the
            // question in strctHis.sDaimonNo, plus the test memo for that date and set. It returns
            // "" on success or "number:description" on failure.
            DataRow dr;
            DataSet oDataSet;
            DataTable oTable;

            string sErrMsg;
            int index;
            int iRecords;
            OleDbConnection oConn;
            OleDbDataAdapter oAdapter;
            Cursor cr;

            string sSql = "";

            oConn = new OleDbConnection();
            oDataSet = new DataSet("DS_RESULT_TV");
            // The wait cursor is shown while the queries run. The saved cursor is put back on both
            // the success path and the error path.
            cr = Cursor.Current;
            Cursor.Current = Cursors.WaitCursor;
            // DoEvents lets the window repaint so the wait cursor appears before the queries block
            // the UI thread.
            Application.DoEvents();

            //-------------------------------------
            // 分類名クエリ
            //-------------------------------------
            try
            {
                // Both arrays are resized to exactly 8 entries, one for each classification column
                // in the query, whatever size they had before.
                strctHis.sBunrui = (string[])Utils.CopyArray(strctHis.sBunrui, new string[8]);
                strctHis.sBunruiNew = (string[])Utils.CopyArray(strctHis.sBunruiNew, new string[8]);
                // The column positions are fixed: 0 FileID, 1 to 8 the eight classification names,
                // 9 and 10 the two ExistName columns, 11 NanidoName, 12 KaihouName, 13 DaimonID,
                // 14 CommonNo, 15 NyushiInfo. The reads below depend on this order.
                sSql = "SELECT MainIndex.FileID,";
                if (Operators.CompareString(mdlCommon.pb_sBunruiMode, "new", false) == 0)
                {
                    sSql = sSql + "nBunruiIndex.bunruiName,";
                    sSql = sSql + "nBunruiIndex_1.bunruiName,";
                    sSql = sSql + "nBunruiIndex_2.bunruiName,";
                    sSql = sSql + "nBunruiIndex_3.bunruiName,";
                    sSql = sSql + "nBunruiIndex_4.bunruiName,";
                    sSql = sSql + "nBunruiIndex_5.bunruiName,";
                    sSql = sSql + "nBunruiIndex_6.bunruiName,";
                    sSql = sSql + "nBunruiIndex_7.bunruiName,";
                }
                else
                {
                    sSql = sSql + "oBunruiIndex.bunruiName,";
                    sSql = sSql + "oBunruiIndex_1.bunruiName,";
                    sSql = sSql + "oBunruiIndex_2.bunruiName,";
                    sSql = sSql + "oBunruiIndex_3.bunruiName,";
                    sSql = sSql + "oBunruiIndex_4.bunruiName,";
                    sSql = sSql + "oBunruiIndex_5.bunruiName,";
                    sSql = sSql + "oBunruiIndex_6.bunruiName,";
                    sSql = sSql + "oBunruiIndex_7.bunruiName,";
                }
                sSql = sSql + "ExistIndex.ExistName,";
                sSql = sSql + "ExistIndex_1.ExistName,";
                sSql = sSql + "NanidoIndex.NanidoName,";
                sSql = sSql + "KaihouIndex.KaihouName,";
                sSql = sSql + "MainIndex.DaimonID,";
                sSql = sSql + "MainIndex.CommonNo,";
                sSql = sSql + "FileIndex.NyushiInfo ";
                // The saved query to read from is chosen by the same "new"/"old" mode as the
                // classification columns, so the joined table names match that query.
                if (Operators.CompareString(mdlCommon.pb_sBunruiMode, "new", false) == 0)
                {
                    sSql = sSql + "FROM 検索結果表示用クエリ新課程 ";
                }
                else
                {
                    sSql = sSql + "FROM 検索結果表示用クエリ旧課程 ";
                }
                sSql = sSql + "WHERE MainIndex.DaimonNo=?";

                oConn.ConnectionString = mdlCommon.CreateDBConnStr();
                oAdapter = new OleDbDataAdapter(sSql, oConn);
                // A null question number is sent as "", which matches no row and leads to the
                // empty branch.
                oAdapter.SelectCommand.Parameters.AddWithValue("@DaimonNo", strctHis.sDaimonNo ?? "");
                oAdapter.Fill(oDataSet, "t_MainIndex_TV");
                oTable = oDataSet.Tables["t_MainIndex_TV"];
                iRecords = oTable.Rows.Count;
                if (iRecords > 0)
                {
                    // Only the first matching row is read, even if the question number matches
                    // several.
                    dr = oTable.Rows[0];
                    strctHis.sFileID = Conversions.ToString(Operators.ConcatenateObject(dr[0], ""));
                    // Only one of the two classification arrays is filled, chosen by mode, and the
                    // other is cleared to "". Callers can tell which applies by checking which
                    // array is non-empty.
                    if (Operators.CompareString(mdlCommon.pb_sBunruiMode, "new", false) == 0)
                    {
                        for (index = 0; index <= 7; index = index + 1)
                        {
                            strctHis.sBunrui[index] = "";
                            strctHis.sBunruiNew[index] = Conversions.ToString(Operators.ConcatenateObject(dr[index + 1], ""));
                        }
                    }
                    else
                    {
                        for (index = 0; index <= 7; index = index + 1)
                        {
                            strctHis.sBunrui[index] = Conversions.ToString(Operators.ConcatenateObject(dr[index + 1], ""));
                            strctHis.sBunruiNew[index] = "";
                        }
                    }
                    // ConcatenateObject with "" turns DBNull into an empty string, so missing
                    // columns become "" instead of raising an error.
                    strctHis.sHenshu = Conversions.ToString(Operators.ConcatenateObject(dr[9], ""));
                    strctHis.sKaitou = Conversions.ToString(Operators.ConcatenateObject(dr[10], ""));
                    strctHis.sNannido = Conversions.ToString(Operators.ConcatenateObject(dr[11], ""));
                    strctHis.sHoshiki = Conversions.ToString(Operators.ConcatenateObject(dr[12], ""));
                    strctHis.iDaimonID = Conversions.ToInteger(Operators.ConcatenateObject(dr[13], ""));
                    strctHis.sCommonNo = Conversions.ToString(Operators.ConcatenateObject(dr[14], ""));
                    strctHis.sNyushiInfo = Conversions.ToString(Operators.ConcatenateObject(dr[15], ""));
                }
                else
                {
                    // With no matching row every field is reset, so values from an earlier call do
                    // not carry over into this struct.
                    strctHis.sFileID = "";
                    for (index = 0; index <= 7; index = index + 1)
                    {
                        strctHis.sBunrui[index] = "";
                        strctHis.sBunruiNew[index] = "";
                    }
                    strctHis.sHenshu = "";
                    strctHis.sKaitou = "";
                    strctHis.sNannido = "";
                    strctHis.sHoshiki = "";
                    strctHis.iDaimonID = 0;
                    strctHis.sCommonNo = "";
                    strctHis.sNyushiInfo = "";
                }
                oConn.Close();

                //-------------------------------------
                // メモを取得
                //-------------------------------------
                sSql = "SELECT TestMemo,";
                sSql = sSql + "FindItems ";
                sSql = sSql + "FROM TestLogIndex ";
                // The date is placed directly into the SQL between # delimiters and compared with
                // the first 10 characters of the Date column. The text form of dateDate must
                // therefore match the stored date prefix.
                sSql = sSql + "WHERE LEFT(Date,10)=#" + Conversions.ToString(strctHis.dateDate) + "# ";
                sSql = sSql + "AND SetName=? ";
                sSql = sSql + "AND DaimonNo=? ";

                oConn.ConnectionString = mdlCommon.CreateDBConnStr();
                oAdapter = new OleDbDataAdapter(sSql, oConn);
                // SetName is added before DaimonNo because the "?" markers are filled by position
                // in the order they appear in the WHERE clause.
                oAdapter.SelectCommand.Parameters.AddWithValue("@SetName", strctHis.sSetName ?? "");
                oAdapter.SelectCommand.Parameters.AddWithValue("@DaimonNo", strctHis.sDaimonNo ?? "");
                oAdapter.Fill(oDataSet, "t_TestLogIndex");
                oTable = oDataSet.Tables["t_TestLogIndex"];
                iRecords = oTable.Rows.Count;
                if (iRecords > 0)
                {
                    dr = oTable.Rows[0];
                    // Only the first matching log row supplies the memo and found items. No match
                    // leaves both as "".
                    strctHis.sMemo = Conversions.ToString(Operators.ConcatenateObject(dr[0], ""));
                    strctHis.sFindItems = Conversions.ToString(Operators.ConcatenateObject(dr[1], ""));
                }
                else
                {
                    strctHis.sMemo = "";
                    strctHis.sFindItems = "";
                }
                oConn.Close();
                Cursor.Current = cr;

                sErrMsg = "";

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                Cursor.Current = cr;

                sErrMsg = Conversions.ToString(Information.Err().Number) + ":" + Information.Err().Description;
                ProjectData.ClearProjectError();
            }
            return sErrMsg;
        }

        //===================================================
        // 環境設定
        //===================================================
        private void MenuTOption_Click(object sender, EventArgs e)
        {
            // ShowDialog blocks until the options dialog closes, so the flags checked below
            // reflect whatever that dialog set.
            var frmDlg = new frmOption();
            frmDlg.ShowDialog();
            Activate();

            // pb_bChangeConfigFlag2 marks a change of course mode. The prompt names the mode
            // currently in pb_sBunruiMode: "old" gives the first character, any other value the
            // second.
            if (mdlCommon.pb_bChangeConfigFlag2 == true)
            {
                string[] arrArgs;
                string sArgs;
                int index;

                if (Interaction.MsgBox((Operators.CompareString(mdlCommon.pb_sBunruiMode, "old", false) == 0 ? "旧" : "新") + "課程で検索するにはプログラムを一旦終了する必要があります。\r\n今すぐ終了してプログラムを再起動しますか？", MsgBoxStyle.YesNo | MsgBoxStyle.Question | MsgBoxStyle.DefaultButton2, "確認") == MsgBoxResult.Yes)
                {
                    // The restart command line starts with "REBOOT" and then copies every original
                    // argument after the executable path, except any existing "REBOOT". Example:
                    // arguments [exe, "/x", "REBOOT"] give "REBOOT /x".
                    arrArgs = Environment.GetCommandLineArgs();
                    sArgs = "REBOOT";
                    if (0 < arrArgs.GetUpperBound(0))
                    {
                        for (index = Information.LBound(arrArgs, 1) + 1; index <= Information.UBound(arrArgs, 1); index = index + 1)
                        {
                            if (Operators.CompareString("REBOOT", Strings.Trim(arrArgs[index]), false) != 0)
                            {
                                sArgs = sArgs + " " + Strings.Trim(arrArgs[index]);
                            }
                        }
                    }
                    // The new process starts before this form closes. The return stops the second
                    // prompt from being shown on the way out.
                    Process.Start(Application.ExecutablePath, sArgs);
                    Close();
                    return;
                }
                else
                {
                    // If the user declines, pb_sBunruiMode is swapped between "old" and "new". Any
                    // other value is left as it is. Execution then goes on to the year-setting
                    // check below.
                    if (Operators.CompareString(mdlCommon.pb_sBunruiMode, "old", false) == 0)
                    {
                        mdlCommon.pb_sBunruiMode = "new";
                    }
                    else if (Operators.CompareString(mdlCommon.pb_sBunruiMode, "new", false) == 0)
                    {
                        mdlCommon.pb_sBunruiMode = "old";
                    }
                }
            }
            // The && only shows the second restart prompt when pb_bChangeConfigFlag is set, and
            // the program restarts only on Yes.
            if (mdlCommon.pb_bChangeConfigFlag == true && Interaction.MsgBox("検索対象年度を反映するにはプログラムを一旦終了する必要があります。\r\n今すぐ終了してプログラムを再起動しますか？", MsgBoxStyle.YesNo | MsgBoxStyle.Question | MsgBoxStyle.DefaultButton2, "確認") == MsgBoxResult.Yes)
            {
                string[] arrArgs;
                string sArgs;
                int index;

                // This builds the same restart arguments as the course-mode branch above.
                arrArgs = Environment.GetCommandLineArgs();
                sArgs = "REBOOT";
                if (0 < arrArgs.GetUpperBound(0))
                {
                    for (index = Information.LBound(arrArgs, 1) + 1; index <= Information.UBound(arrArgs, 1); index = index + 1)
                    {
                        if (Operators.CompareString("REBOOT", Strings.Trim(arrArgs[index]), false) != 0)
                        {
                            sArgs = sArgs + " " + Strings.Trim(arrArgs[index]);
                        }
                    }
                }
                Process.Start(Application.ExecutablePath, sArgs);
                Close();
                return;
            }
        }

        //===================================================
        // プログラムで設定する検索条件テキストボックス
        //===================================================
        private void SetJokenColumn()
        {
            try
            {
                // 連想語句(ALL)
                pv_sNowJK = GetSearchTreeJK();

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(SetJokenColumn)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // btnMoveFirstクリック
        //===================================================
        private void btnMoveFirst_Click(object sender, EventArgs e)
        {
            int index;

            try
            {
                // CurrentCellによる影響を防ぐためフォーカスを移しておく
                DelFocus();

                // The old current row is unselected before moving, so only the new row stays
                // highlighted.
                index = GetSelectedLine_dbResult(dgResult);
                dgResult.UnSelect(index);
                index = 0;
                dgResult.Select(index);
                dgResult.CurrentRowIndex = index;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnMoveFirst_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // btnLastクリック
        //===================================================
        private void btnLast_Click(object sender, EventArgs e)
        {
            int index;
            DataSet oDataSet;
            DataTable oDataTable;

            try
            {
                // CurrentCellによる影響を防ぐためフォーカスを移しておく
                DelFocus();

                // The direct cast throws if the grid is not bound to a DataSet. The catch below
                // then shows the error instead of moving.
                oDataSet = (DataSet)dgResult.DataSource;
                oDataTable = oDataSet.Tables[dgResult.DataMember];
                index = GetSelectedLine_dbResult(dgResult);
                dgResult.UnSelect(index);
                // The last row is Rows.Count - 1. Example: 10 rows gives index 9.
                index = oDataTable.Rows.Count - 1;
                dgResult.Select(index);
                dgResult.CurrentRowIndex = index;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnMoveFirst_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // btnMovePreクリック
        //===================================================
        private void btnMovePre_Click(object sender, EventArgs e)
        {
            int index;

            try
            {
                // CurrentCellによる影響を防ぐためフォーカスを移しておく
                DelFocus();

                index = GetSelectedLine_dbResult(dgResult);
                dgResult.UnSelect(index);
                // Moving up from row 0 stays at row 0. This handler sets CurrentRowIndex without
                // calling Select.
                index = index - 1;
                if (index < 0)
                {
                    index = 0;
                }
                dgResult.CurrentRowIndex = index;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnMoveFirst_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // btnNextクリック
        //===================================================
        private void btnNext_Click(object sender, EventArgs e)
        {
            int index;
            DataSet oDataSet;
            DataTable oDataTable;

            try
            {
                // CurrentCellによる影響を防ぐためフォーカスを移しておく
                DelFocus();

                oDataSet = (DataSet)dgResult.DataSource;
                oDataTable = oDataSet.Tables[dgResult.DataMember];
                index = GetSelectedLine_dbResult(dgResult);
                dgResult.UnSelect(index);
                // Moving past the end is clamped. Example: with 10 rows and row 9 current, 10
                // becomes 9 again.
                index = index + 1;
                if (index >= oDataTable.Rows.Count)
                {
                    index = oDataTable.Rows.Count - 1;
                }
                dgResult.CurrentRowIndex = index;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnMoveFirst_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // btnGoクリック
        //===================================================
        private void btnGo_Click(object sender, EventArgs e)
        {
            ZenbunKensaku();
        }

        //===================================================
        // ヘルプ用ボタン
        //===================================================
        private void btnGoHelp_Click(object sender, EventArgs e)
        {
            string sHelpFile;

            try
            {
                // The help page is expected in the Files folder under the startup directory. If it
                // is missing, the path is shown and nothing is launched.
                sHelpFile = Application.StartupPath + "\\Files\\search_tips.htm";
                if (File.Exists(sHelpFile) == false)
                {
                    MessageBox.Show("ヘルプファイルが見つかりません" + "\r\n" + "\r\n" + sHelpFile, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                try
                {
                    // Process.Start opens the .htm file with the program the shell associates with
                    // it. Failures here are caught by the inner handler and not reported.
                    Process.Start(sHelpFile);

                }
                catch (Exception ex2)
                {
                    ProjectData.SetProjectError(ex2);
                    ProjectData.ClearProjectError();

                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnGoHelp_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // cboFreeWord_KeyPressクリック
        //===================================================
        private void cboFreeWord_KeyPress(object sender, KeyPressEventArgs e)
        {
            int wKey;

            try
            {
                // Character code 13 is the carriage return sent by Enter, so pressing Enter in the
                // combo box runs the same search as the Go button.
                wKey = Strings.Asc(e.KeyChar);
                if (wKey == 13)
                {
                    // Marking the key handled stops the combo box from processing the Enter
                    // itself.
                    e.Handled = true;
                    ZenbunKensaku();
                }

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(cboFreeWord_KeyPress)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }

        //===================================================
        // 全文検索
        //===================================================
        private void ZenbunKensaku()
        {

            string sErrMsg;
            string sDatabasePath = string.Empty;
            string sFreeWord;
            string sTreeWord;
            string[] arrKWord;
            int index;

            try
            {
                // CurrentCellによる影響を防ぐためフォーカスを移しておく
                DelFocus();

                mdlCommon.PlaySound("Click4.wav");

                sFreeWord = Strings.Trim(cboFreeWord.Text.Replace("　", " "));
                while (0 < Strings.InStr(sFreeWord, "  ", CompareMethod.Text))
                    sFreeWord = sFreeWord.Replace("  ", " ");
                // Curly double quotes become straight quotes, so the quoted-phrase check below
                // sees either form the same way.
                sFreeWord = sFreeWord.Replace("“", "\"");        // 全角“を半角に変更
                sFreeWord = sFreeWord.Replace("”", "\"");        // 全角”を半角に変更
                cboFreeWord.Text = sFreeWord;

                // 該当するキーワードなしでExit Sub
                if ((Operators.CompareString(sFreeWord, "", false) == 0) | (Operators.CompareString(sFreeWord, "\"\"", false) == 0))
                {
                    return;
                }

                // The label is ">" + the mode prefix + the text + "]". If no radio button is
                // checked, the label has no prefix and none of the search branches below run.
                sTreeWord = ">";
                if (rdoDaigaku.Checked)
                {
                    sTreeWord = sTreeWord + STR_TREEFREEDAIGAKU;
                }
                else if (rdoMondai.Checked)
                {
                    arrKWord = Strings.Split(sFreeWord, " ", -1, CompareMethod.Text);
                    // Text that starts and ends with a quote is treated as one phrase. It is
                    // rejoined with single spaces and is exempt from the limit. Unquoted text is
                    // split on spaces and may have at most five words.
                    if ((Operators.CompareString("\"", Strings.Left(sFreeWord, 1), false) == 0) & (Operators.CompareString("\"", Strings.Right(sFreeWord, 1), false) == 0))
                    {
                        sFreeWord = "";
                        for (index = Information.LBound(arrKWord, 1); index <= Information.UBound(arrKWord, 1); index = index + 1)
                        {
                            sFreeWord = sFreeWord + arrKWord[index] + " ";
                        }
                        sFreeWord = Strings.Trim(sFreeWord);
                    }
                    else if (5 < arrKWord.Length)
                    {
                        Interaction.MsgBox("キーワードは" + Conversions.ToString(5) + "個以下で指定してください。", MsgBoxStyle.Exclamation, "エラー");
                        return;
                    }
                    sTreeWord = sTreeWord + STR_TREEFREEMONDAI;
                }
                else if (rdoMemo.Checked)
                {
                    sTreeWord = sTreeWord + STR_TREEFREEMEMO;
                }
                else if (rdoBunrui.Checked)
                {
                    sTreeWord = sTreeWord + STR_TREEFREEBUNRUI;
                }
                sTreeWord = sTreeWord + sFreeWord + "]";

                // 繰上げ機能「同じ項目なら検索順を一番上へ」
                if (IsExistSearchTree(sTreeWord))
                    return;

                // 履歴に入力語句存在チェック
                InsertKeyWord();

                // 既に入力語句がＫＥｙテーブルにあれば、そのインデックス取得、削除済み取得
                sErrMsg = Del_KeyIndex(ref sDatabasePath);

                // テーブル結合部分の作成
                SetKeyWord();

                // 入力語句というより、全文検索キーを生成
                if (rdoMemo.Checked)
                {
                    // 検索
                    if (JKFreeWord(1, ref sFreeWord) != 0)
                    {
                        // JKFreeWord has already set the colour, so the new node takes the colour
                        // for the updated success count.
                        AddSearchTree(sTreeWord);
                    }
                    else
                    {
                        // When no rows are found, the label is not added and RollbackSQLHistory is
                        // called.
                        mdlCommon.RollbackSQLHistory();
                    }
                }
                else if (rdoDaigaku.Checked)
                {
                    // 検索
                    if (JKFreeWord(2, ref sFreeWord) != 0)
                    {
                        AddSearchTree(sTreeWord);
                    }
                    else
                    {
                        mdlCommon.RollbackSQLHistory();
                    }
                }
                else if (rdoMondai.Checked)
                {
                    // 検索
                    if (JKFreeWord(3, ref sFreeWord) != 0)
                    {
                        AddSearchTree(sTreeWord);
                    }
                    else
                    {
                        mdlCommon.RollbackSQLHistory();
                    }
                }
                else if (rdoBunrui.Checked)
                {
                    // 検索
                    if (JKFreeWord(4, ref sFreeWord) != 0)
                    {
                        AddSearchTree(sTreeWord);
                    }
                    else
                    {
                        mdlCommon.RollbackSQLHistory();
                    }
                }

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(btnGo_Click)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }


        //===================================================
        // フリーワード検索
        //
        // 引数：iCase   → 1：メモ、2：大学学部、3：問題文、4：検索分類名
        //       sFreeWord    → フリーワード
        // 戻値：検索結果件数
        //===================================================
        private int JKFreeWord(int iCase, ref string sFreeWord)
        {
            // Runs one search for mode iCase and returns the number of rows found, or 0 if an
            // exception occurs. Only non-zero counts advance pb_iSearchTreeIndex.
            int index;
            int iResult = 0;

            try
            {
                // The form cursor is reset to Default on both the success path and the catch path.
                this.Cursor = System.Windows.Forms.Cursors.WaitCursor;

                // 語句挿入
                mdlCommon.MakeJokenWord(iCase, sFreeWord);

                // 新SQL発行、検索結果件数を取得
                // The record count decides the return value. Zero shows a message and leaves the
                // colour index unchanged.
                index = mdlCommon.GetRecords(dgResult);


                // 表示
                ShowRecords();


                //-------------------------------
                // 0件時
                //-------------------------------
                if (index == 0)
                {
                    MessageBox.Show("該当するデータが１件もありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                //-------------------------------
                // 検索成功時
                //-------------------------------
                else
                {
                    // 今までなかった語句を検索した場合、検索結果タブのインデックスを足し
                    // 今までに検索語句を色分けする
                    mdlCommon.pb_iSearchTreeIndex = mdlCommon.pb_iSearchTreeIndex + 1;
                }
                // 色分け
                SetColorSearchTree(mdlCommon.pb_iSearchTreeIndex);

                this.Cursor = System.Windows.Forms.Cursors.Default;
                iResult = index;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                this.Cursor = System.Windows.Forms.Cursors.Default;
                MessageBox.Show("エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }

            return iResult;
        }

        //===================================================
        // 履歴に挿入
        //
        // 引数：なし
        // 戻値：なし
        //===================================================
        private void InsertKeyWord()
        {
            DataSet oDataSet;
            DataTable oTable;
            // Decides between adding and re-dating by checking whether the trimmed combo box text
            // already exists in KeyIndex.
            var oConn = new OleDbConnection();
            oDataSet = new DataSet("DS_RESULT");
            OleDbDataAdapter oAdapter;
            string sErrMsg = "";

            try
            {

                oConn.ConnectionString = mdlCommon.CreateDBConnStr();

                //--------------------------
                // 履歴にあるかどうか
                //--------------------------
                string sSql = "SELECT KeyID ";
                sSql = sSql + "FROM KeyIndex ";
                // The keyword is put directly into the SQL, with each single quote doubled so that
                // text such as O'Neil still forms a valid string literal.
                sSql = sSql + "WHERE KeyWord= '" + Strings.Replace(Strings.Trim(cboFreeWord.Text), @"'", "''", 1, -1, CompareMethod.Text) + "'";

                // 抽出
                oAdapter = new OleDbDataAdapter(sSql, oConn);
                // Fill opens and closes the connection itself. The Close after it has no effect if
                // the connection is already closed.
                oAdapter.Fill(oDataSet, "t_DataSet");
                oTable = oDataSet.Tables["t_DataSet"];
                oConn.Close();

                //--------------------------
                // 履歴になければインデックス付加し、追加
                //--------------------------
                if (oTable.Rows.Count == 0)
                {
                    // 新規追加
                    Set_KeyIndex(ref sErrMsg);
                    // sErrMsg from Set_KeyIndex or Set_KeyDate is not checked here, so a failed
                    // write does not stop the search.
                    return;
                }

                //--------------------------
                // 履歴にあったら日付更新
                //--------------------------
                Set_KeyDate(ref sErrMsg);
                return;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                MessageBox.Show("(GetDataTable)エラー番号：" + Conversions.ToString(Information.Err().Number) + "\r\n" + Information.Err().Description, "エラー");
                ProjectData.ClearProjectError();
            }
        }
    }
}
