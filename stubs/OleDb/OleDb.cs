// 代替品（スタブ）：System.Data.OleDb の代わり。Mono の OleDb は実装されていないため、
// Xam14C_S が呼ぶメンバーだけを Mono.Data.Sqlite（SQLite）の上に置く。
// Jet のように、保存クエリ（ビュー）の名前を FROM に書くと、そのビューの FROM 句を置き換えて
// ビュー内のテーブル名で条件を書けるようにする。
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    public sealed class OleDbConnection
    {
        internal readonly SqliteConnection pv_oConn = new SqliteConnection();
        private string pv_sConnectionString = "";

        public OleDbConnection()
        {
        }

        public OleDbConnection(string sConnectionString)
        {
            ConnectionString = sConnectionString;
        }

        // Jet の接続文字列から Data Source だけを取り、\ を / にして SQLite に渡す
        public string ConnectionString
        {
            get { return pv_sConnectionString; }
            set
            {
                pv_sConnectionString = value;
                Match m = Regex.Match(value, @"Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase);
                // Every keyword other than Data Source, such as Provider or a password, is dropped
                // in this stub, whereas the real OleDbConnection passes the whole string to the
                // named provider.
                pv_oConn.ConnectionString = "Data Source=" + m.Groups[1].Value.Trim().Replace('\\', '/') + ";FailIfMissing=True";
            }
        }

        public void Open()
        {
            pv_oConn.Open();
        }

        public void Close()
        {
            pv_oConn.Close();
        }
    }

    public sealed class OleDbParameterCollection
    {
        internal readonly List<object> pv_lstValue = new List<object>();

        // OleDb の ? は位置で結び付くため、名前は使わない
        public void AddWithValue(string sParameterName, object oValue)
        {
            // This stub returns nothing, unlike System.Data.OleDb, whose AddWithValue returns the
            // new OleDbParameter. Here only the value is kept, in the order of the calls.
            pv_lstValue.Add(oValue ?? DBNull.Value);
        }
    }

    public sealed class OleDbCommand
    {
        private readonly string pv_sSql;
        internal readonly OleDbConnection pv_oConn;
        public readonly OleDbParameterCollection Parameters = new OleDbParameterCollection();

        public OleDbCommand(string sSql, OleDbConnection oConn)
        {
            pv_sSql = sSql;
            pv_oConn = oConn;
        }

        public int ExecuteNonQuery()
        {
            using (SqliteCommand cmd = CreateSqliteCommand())
            {
                return cmd.ExecuteNonQuery();
            }
        }

        public object ExecuteScalar()
        {
            using (SqliteCommand cmd = CreateSqliteCommand())
            {
                return cmd.ExecuteScalar();
            }
        }

        // ビュー名を FROM 句に置き換えた SQLite のコマンドを作る（接続は開いていること）
        internal SqliteCommand CreateSqliteCommand()
        {
            string sSql = pv_sSql;
            using (SqliteCommand cmdView = new SqliteCommand("SELECT name, sql FROM sqlite_master WHERE type = 'view'", pv_oConn.pv_oConn))
            using (SqliteDataReader reader = cmdView.ExecuteReader())
            {
                while (reader.Read())
                {
                    string sViewSql = reader.GetString(1);
                    string sFrom = sViewSql.Substring(Regex.Match(sViewSql, @"\bFROM\b", RegexOptions.IgnoreCase).Index + 4).Trim().TrimEnd(';');
                    sSql = Regex.Replace(sSql, @"\bFROM\s+" + Regex.Escape(reader.GetString(0)) + @"(?=\s|$)", m => "FROM " + sFrom, RegexOptions.IgnoreCase);
                }
            }
            SqliteCommand cmd = new SqliteCommand(sSql, pv_oConn.pv_oConn);
            foreach (object oValue in Parameters.pv_lstValue)
            {
                cmd.Parameters.Add(new SqliteParameter { Value = oValue });
            }
            return cmd;
        }
    }

    public sealed class OleDbDataAdapter
    {
        public readonly OleDbCommand SelectCommand;

        public OleDbDataAdapter(string sSql, OleDbConnection oConn)
        {
            SelectCommand = new OleDbCommand(sSql, oConn);
        }

        // データアダプターと同じく、閉じている接続は Fill の間だけ開く
        public int Fill(DataSet oDataSet, string sTableName)
        {
            bool bClosed = SelectCommand.pv_oConn.pv_oConn.State != ConnectionState.Open;
            if (bClosed)
            {
                SelectCommand.pv_oConn.Open();
            }
            try
            {
                using (SqliteCommand cmd = SelectCommand.CreateSqliteCommand())
                using (SqliteDataAdapter oAdapter = new SqliteDataAdapter(cmd))
                {
                    return oAdapter.Fill(oDataSet, sTableName);
                }
            }
            finally
            {
                if (bClosed)
                {
                    SelectCommand.pv_oConn.Close();
                }
            }
        }
    }
}
