namespace Xam14C_S
{
    partial class frmOption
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
            this.grpKatei = new System.Windows.Forms.GroupBox();
            this.rdoOld = new System.Windows.Forms.RadioButton();
            this.rdoNew = new System.Windows.Forms.RadioButton();
            this.lblTargetYear = new System.Windows.Forms.Label();
            this.nudTargetYear = new System.Windows.Forms.NumericUpDown();
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.nudTargetYear)).BeginInit();
            this.SuspendLayout();
            //
            // grpKatei
            //
            this.grpKatei.Controls.Add(this.rdoOld);
            this.grpKatei.Controls.Add(this.rdoNew);
            this.grpKatei.Location = new System.Drawing.Point(12, 12);
            this.grpKatei.Name = "grpKatei";
            this.grpKatei.Size = new System.Drawing.Size(260, 56);
            this.grpKatei.Text = "課程";
            this.rdoOld.Location = new System.Drawing.Point(16, 22);
            this.rdoOld.Name = "rdoOld";
            this.rdoOld.Size = new System.Drawing.Size(100, 22);
            this.rdoOld.Text = "旧課程";
            this.rdoNew.Location = new System.Drawing.Point(130, 22);
            this.rdoNew.Name = "rdoNew";
            this.rdoNew.Size = new System.Drawing.Size(100, 22);
            this.rdoNew.Text = "新課程";
            //
            // lblTargetYear, nudTargetYear
            //
            this.lblTargetYear.Location = new System.Drawing.Point(12, 82);
            this.lblTargetYear.Name = "lblTargetYear";
            this.lblTargetYear.Size = new System.Drawing.Size(170, 22);
            this.lblTargetYear.Text = "検索対象年度（0：全年度）";
            this.nudTargetYear.Location = new System.Drawing.Point(190, 80);
            this.nudTargetYear.Maximum = new decimal(new int[] { 2099, 0, 0, 0 });
            this.nudTargetYear.Name = "nudTargetYear";
            this.nudTargetYear.Size = new System.Drawing.Size(82, 22);
            //
            // btnOK, btnCancel
            //
            this.btnOK.Location = new System.Drawing.Point(116, 118);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 24);
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            this.btnCancel.Location = new System.Drawing.Point(197, 118);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 24);
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            //
            // frmOption
            //
            this.AcceptButton = this.btnOK;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(284, 154);
            this.Controls.Add(this.grpKatei);
            this.Controls.Add(this.lblTargetYear);
            this.Controls.Add(this.nudTargetYear);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmOption";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "環境設定";
            this.Load += new System.EventHandler(this.frmOption_Load);
            ((System.ComponentModel.ISupportInitialize)(this.nudTargetYear)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.GroupBox grpKatei;
        private System.Windows.Forms.RadioButton rdoOld;
        private System.Windows.Forms.RadioButton rdoNew;
        private System.Windows.Forms.Label lblTargetYear;
        private System.Windows.Forms.NumericUpDown nudTargetYear;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
    }
}
