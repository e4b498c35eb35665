namespace DataGridExLib
{
    // 検索結果のグリッド（DataGrid のメンバーだけを使う）
    public class clsDataGridEx : System.Windows.Forms.DataGrid
    {
    }
}
