namespace Xam14C_S
{
    partial class frmMain
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.mnuMain = new System.Windows.Forms.MainMenu();
            this.MenuTSetting = new System.Windows.Forms.MenuItem();
            this.MenuTOption = new System.Windows.Forms.MenuItem();
            this.cboFreeWord = new System.Windows.Forms.ComboBox();
            this.btnGo = new System.Windows.Forms.Button();
            this.btnGoHelp = new System.Windows.Forms.Button();
            this.rdoMemo = new System.Windows.Forms.RadioButton();
            this.rdoDaigaku = new System.Windows.Forms.RadioButton();
            this.rdoMondai = new System.Windows.Forms.RadioButton();
            this.rdoBunrui = new System.Windows.Forms.RadioButton();
            this.tvSearch = new System.Windows.Forms.TreeView();
            this.tvHistory = new System.Windows.Forms.TreeView();
            this.dgResult = new DataGridExLib.clsDataGridEx();
            this.btnMoveFirst = new System.Windows.Forms.Button();
            this.btnMovePre = new System.Windows.Forms.Button();
            this.btnNext = new System.Windows.Forms.Button();
            this.btnLast = new System.Windows.Forms.Button();
            this.txtDummy = new System.Windows.Forms.TextBox();
            ((System.ComponentModel.ISupportInitialize)(this.dgResult)).BeginInit();
            this.SuspendLayout();
            //
            // mnuMain
            //
            this.mnuMain.MenuItems.Add(this.MenuTSetting);
            this.MenuTSetting.Text = "設定(&S)";
            this.MenuTSetting.MenuItems.Add(this.MenuTOption);
            this.MenuTOption.Text = "環境設定(&O)...";
            this.MenuTOption.Click += new System.EventHandler(this.MenuTOption_Click);
            //
            // cboFreeWord
            //
            this.cboFreeWord.Location = new System.Drawing.Point(12, 12);
            this.cboFreeWord.Name = "cboFreeWord";
            this.cboFreeWord.Size = new System.Drawing.Size(460, 22);
            this.cboFreeWord.TabIndex = 0;
            this.cboFreeWord.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.cboFreeWord_KeyPress);
            //
            // btnGo
            //
            this.btnGo.Location = new System.Drawing.Point(480, 11);
            this.btnGo.Name = "btnGo";
            this.btnGo.Size = new System.Drawing.Size(70, 24);
            this.btnGo.TabIndex = 1;
            this.btnGo.Text = "検索";
            this.btnGo.Click += new System.EventHandler(this.btnGo_Click);
            //
            // btnGoHelp
            //
            this.btnGoHelp.Location = new System.Drawing.Point(556, 11);
            this.btnGoHelp.Name = "btnGoHelp";
            this.btnGoHelp.Size = new System.Drawing.Size(24, 24);
            this.btnGoHelp.TabIndex = 2;
            this.btnGoHelp.Text = "?";
            this.btnGoHelp.Click += new System.EventHandler(this.btnGoHelp_Click);
            //
            // rdoMemo, rdoDaigaku, rdoMondai, rdoBunrui
            //
            this.rdoMemo.Location = new System.Drawing.Point(12, 40);
            this.rdoMemo.Name = "rdoMemo";
            this.rdoMemo.Size = new System.Drawing.Size(80, 22);
            this.rdoMemo.TabIndex = 3;
            this.rdoMemo.Text = "メモ";
            this.rdoDaigaku.Location = new System.Drawing.Point(96, 40);
            this.rdoDaigaku.Name = "rdoDaigaku";
            this.rdoDaigaku.Size = new System.Drawing.Size(110, 22);
            this.rdoDaigaku.TabIndex = 4;
            this.rdoDaigaku.Text = "大学・学部";
            this.rdoMondai.Checked = true;
            this.rdoMondai.Location = new System.Drawing.Point(210, 40);
            this.rdoMondai.Name = "rdoMondai";
            this.rdoMondai.Size = new System.Drawing.Size(80, 22);
            this.rdoMondai.TabIndex = 5;
            this.rdoMondai.Text = "問題文";
            this.rdoBunrui.Location = new System.Drawing.Point(294, 40);
            this.rdoBunrui.Name = "rdoBunrui";
            this.rdoBunrui.Size = new System.Drawing.Size(80, 22);
            this.rdoBunrui.TabIndex = 6;
            this.rdoBunrui.Text = "分類名";
            //
            // tvSearch
            //
            this.tvSearch.Location = new System.Drawing.Point(12, 70);
            this.tvSearch.Name = "tvSearch";
            this.tvSearch.Size = new System.Drawing.Size(200, 180);
            this.tvSearch.TabIndex = 7;
            //
            // tvHistory
            //
            this.tvHistory.Location = new System.Drawing.Point(12, 258);
            this.tvHistory.Name = "tvHistory";
            this.tvHistory.Size = new System.Drawing.Size(200, 180);
            this.tvHistory.TabIndex = 8;
            //
            // dgResult
            //
            this.dgResult.CaptionText = "検索結果";
            this.dgResult.DataMember = "";
            this.dgResult.Location = new System.Drawing.Point(220, 70);
            this.dgResult.Name = "dgResult";
            this.dgResult.ReadOnly = true;
            this.dgResult.Size = new System.Drawing.Size(560, 338);
            this.dgResult.TabIndex = 9;
            //
            // btnMoveFirst, btnMovePre, btnNext, btnLast
            //
            this.btnMoveFirst.Location = new System.Drawing.Point(220, 414);
            this.btnMoveFirst.Name = "btnMoveFirst";
            this.btnMoveFirst.Size = new System.Drawing.Size(60, 24);
            this.btnMoveFirst.TabIndex = 10;
            this.btnMoveFirst.Text = "|<";
            this.btnMoveFirst.Click += new System.EventHandler(this.btnMoveFirst_Click);
            this.btnMovePre.Location = new System.Drawing.Point(286, 414);
            this.btnMovePre.Name = "btnMovePre";
            this.btnMovePre.Size = new System.Drawing.Size(60, 24);
            this.btnMovePre.TabIndex = 11;
            this.btnMovePre.Text = "<";
            this.btnMovePre.Click += new System.EventHandler(this.btnMovePre_Click);
            this.btnNext.Location = new System.Drawing.Point(352, 414);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(60, 24);
            this.btnNext.TabIndex = 12;
            this.btnNext.Text = ">";
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            this.btnLast.Location = new System.Drawing.Point(418, 414);
            this.btnLast.Name = "btnLast";
            this.btnLast.Size = new System.Drawing.Size(60, 24);
            this.btnLast.TabIndex = 13;
            this.btnLast.Text = ">|";
            this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
            //
            // txtDummy
            //
            this.txtDummy.Location = new System.Drawing.Point(0, 0);
            this.txtDummy.Name = "txtDummy";
            this.txtDummy.Size = new System.Drawing.Size(0, 22);
            this.txtDummy.TabIndex = 14;
            //
            // frmMain
            //
            this.ClientSize = new System.Drawing.Size(792, 450);
            this.Controls.Add(this.txtDummy);
            this.Controls.Add(this.btnLast);
            this.Controls.Add(this.btnNext);
            this.Controls.Add(this.btnMovePre);
            this.Controls.Add(this.btnMoveFirst);
            this.Controls.Add(this.dgResult);
            this.Controls.Add(this.tvHistory);
            this.Controls.Add(this.tvSearch);
            this.Controls.Add(this.rdoBunrui);
            this.Controls.Add(this.rdoMondai);
            this.Controls.Add(this.rdoDaigaku);
            this.Controls.Add(this.rdoMemo);
            this.Controls.Add(this.btnGoHelp);
            this.Controls.Add(this.btnGo);
            this.Controls.Add(this.cboFreeWord);
            this.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Menu = this.mnuMain;
            this.Name = "frmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Xam2014 化学 問題検索";
            ((System.ComponentModel.ISupportInitialize)(this.dgResult)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.MainMenu mnuMain;
        private System.Windows.Forms.MenuItem MenuTSetting;
        private System.Windows.Forms.MenuItem MenuTOption;
        private System.Windows.Forms.ComboBox cboFreeWord;
        private System.Windows.Forms.Button btnGo;
        private System.Windows.Forms.Button btnGoHelp;
        private System.Windows.Forms.RadioButton rdoMemo;
        private System.Windows.Forms.RadioButton rdoDaigaku;
        private System.Windows.Forms.RadioButton rdoMondai;
        private System.Windows.Forms.RadioButton rdoBunrui;
        private System.Windows.Forms.TreeView tvSearch;
        private System.Windows.Forms.TreeView tvHistory;
        private DataGridExLib.clsDataGridEx dgResult;
        private System.Windows.Forms.Button btnMoveFirst;
        private System.Windows.Forms.Button btnMovePre;
        private System.Windows.Forms.Button btnNext;
        private System.Windows.Forms.Button btnLast;
        private System.Windows.Forms.TextBox txtDummy;
    }
}
