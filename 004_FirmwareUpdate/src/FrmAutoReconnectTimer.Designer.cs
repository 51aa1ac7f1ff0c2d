namespace FirmwareUpdate
{
    partial class frmAutoReconnectTimer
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
            this.panel1 = new System.Windows.Forms.Panel();
            this.tbtitle = new System.Windows.Forms.TextBox();
            this.pbFileDownload = new System.Windows.Forms.PictureBox();
            this.lblTitle = new System.Windows.Forms.Label();
            this.pnlLeft = new System.Windows.Forms.Panel();
            this.pbleft = new System.Windows.Forms.PictureBox();
            this.pnlContent = new System.Windows.Forms.Panel();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbFileDownload)).BeginInit();
            this.pnlLeft.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbleft)).BeginInit();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.tbtitle);
            this.panel1.Controls.Add(this.pbFileDownload);
            this.panel1.Controls.Add(this.lblTitle);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(588, 65);
            this.panel1.TabIndex = 7;
            // 
            // tbtitle
            // 
            this.tbtitle.BackColor = System.Drawing.Color.White;
            this.tbtitle.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.tbtitle.Cursor = System.Windows.Forms.Cursors.Arrow;
            this.tbtitle.Enabled = false;
            this.tbtitle.Location = new System.Drawing.Point(11, 33);
            this.tbtitle.Multiline = true;
            this.tbtitle.Name = "tbtitle";
            this.tbtitle.Size = new System.Drawing.Size(502, 27);
            this.tbtitle.TabIndex = 3;
            this.tbtitle.Text = "This wizard will update firmware on the panel or modules, other RPS operations are temporarily unavailable";
            // 
            // pbFileDownload
            // 
            this.pbFileDownload.Location = new System.Drawing.Point(527, 0);
            this.pbFileDownload.Name = "pbFileDownload";
            this.pbFileDownload.Size = new System.Drawing.Size(61, 65);
            this.pbFileDownload.TabIndex = 2;
            this.pbFileDownload.TabStop = false;
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTitle.Location = new System.Drawing.Point(11, 11);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(212, 19);
            this.lblTitle.TabIndex = 0;
            this.lblTitle.Text = "Firmware Update Wizard";
            // 
            // pnlLeft
            // 
            this.pnlLeft.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(61)))), ((int)(((byte)(101)))), ((int)(((byte)(171)))));
            this.pnlLeft.Controls.Add(this.pbleft);
            this.pnlLeft.Location = new System.Drawing.Point(1, 67);
            this.pnlLeft.Name = "pnlLeft";
            this.pnlLeft.Size = new System.Drawing.Size(149, 238);
            this.pnlLeft.TabIndex = 8;
            // 
            // pbleft
            // 
            this.pbleft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pbleft.Location = new System.Drawing.Point(-2, 1);
            this.pbleft.Name = "pbleft";
            this.pbleft.Size = new System.Drawing.Size(151, 238);
            this.pbleft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pbleft.TabIndex = 1;
            this.pbleft.TabStop = false;
            // 
            // pnlContent
            // 
            this.pnlContent.BackColor = System.Drawing.SystemColors.Control;
            this.pnlContent.Location = new System.Drawing.Point(148, 68);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(433, 237);
            this.pnlContent.TabIndex = 9;
            // 
            // groupBox1
            // 
            this.groupBox1.Location = new System.Drawing.Point(7, 311);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(580, 10);
            this.groupBox1.TabIndex = 13;
            this.groupBox1.TabStop = false;
            // 
            // frmAutoReconnectTimer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(588, 359);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.pnlLeft);
            this.Controls.Add(this.pnlContent);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.Name = "frmAutoReconnectTimer";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Firmware Update Wizard";
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAutoReconnectTimer_FormClosing);
            this.Load += new System.EventHandler(this.AutoReconnectTimer_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbFileDownload)).EndInit();
            this.pnlLeft.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbleft)).EndInit();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.TextBox tbtitle;
        private System.Windows.Forms.PictureBox pbFileDownload;
        private System.Windows.Forms.Label lblTitle;
        private System.Windows.Forms.Panel pnlLeft;
        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.PictureBox pbleft;
    }
}
