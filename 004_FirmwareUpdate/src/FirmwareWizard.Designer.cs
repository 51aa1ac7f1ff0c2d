namespace FirmwareUpdate
{
    partial class FirmwareWizard
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.panel1 = new System.Windows.Forms.Panel();
            this.tbtitle = new System.Windows.Forms.TextBox();
            this.pbFileDownload = new System.Windows.Forms.PictureBox();
            this.lblTitle = new System.Windows.Forms.Label();
            this.pnlLeft = new System.Windows.Forms.Panel();
            this.pbleft = new System.Windows.Forms.PictureBox();
            this.pnlContent = new System.Windows.Forms.Panel();
            this.lblClickOnNext = new System.Windows.Forms.Label();
            this.lblWelcome = new System.Windows.Forms.Label();
            this.btnNext = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnRetest = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbFileDownload)).BeginInit();
            this.pnlLeft.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbleft)).BeginInit();
            this.pnlContent.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.tbtitle);
            this.panel1.Controls.Add(this.pbFileDownload);
            this.panel1.Controls.Add(this.lblTitle);
            this.panel1.Location = new System.Drawing.Point(1, 2);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(583, 65);
            this.panel1.TabIndex = 0;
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
            this.pbFileDownload.Location = new System.Drawing.Point(519, 0);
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
            this.pnlLeft.Location = new System.Drawing.Point(1, 68);
            this.pnlLeft.Name = "pnlLeft";
            this.pnlLeft.Size = new System.Drawing.Size(149, 238);
            this.pnlLeft.TabIndex = 1;
            // 
            // pbleft
            // 
            this.pbleft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pbleft.Location = new System.Drawing.Point(0, 0);
            this.pbleft.Name = "pbleft";
            this.pbleft.Size = new System.Drawing.Size(149, 238);
            this.pbleft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pbleft.TabIndex = 0;
            this.pbleft.TabStop = false;
            // 
            // pnlContent
            // 
            this.pnlContent.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(61)))), ((int)(((byte)(101)))), ((int)(((byte)(171)))));
            this.pnlContent.Controls.Add(this.lblClickOnNext);
            this.pnlContent.Controls.Add(this.lblWelcome);
            this.pnlContent.Location = new System.Drawing.Point(151, 68);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(433, 237);
            this.pnlContent.TabIndex = 2;
            // 
            // lblClickOnNext
            // 
            this.lblClickOnNext.AutoSize = true;
            this.lblClickOnNext.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblClickOnNext.ForeColor = System.Drawing.Color.White;
            this.lblClickOnNext.Location = new System.Drawing.Point(20, 211);
            this.lblClickOnNext.Name = "lblClickOnNext";
            this.lblClickOnNext.Size = new System.Drawing.Size(126, 13);
            this.lblClickOnNext.TabIndex = 2;
            this.lblClickOnNext.Text = "Click on Next to continue";
            // 
            // lblWelcome
            // 
            this.lblWelcome.AutoSize = true;
            this.lblWelcome.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblWelcome.ForeColor = System.Drawing.Color.White;
            this.lblWelcome.Location = new System.Drawing.Point(19, 42);
            this.lblWelcome.Name = "lblWelcome";
            this.lblWelcome.Size = new System.Drawing.Size(336, 20);
            this.lblWelcome.TabIndex = 0;
            this.lblWelcome.Text = "Welcome to the Firmware Update Wizard";
            // 
            // btnNext
            // 
            this.btnNext.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnNext.AutoSize = true;
            this.btnNext.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnNext.Location = new System.Drawing.Point(440, 329);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(59, 23);
            this.btnNext.TabIndex = 2;
            this.btnNext.Text = "Continue";
            this.btnNext.UseVisualStyleBackColor = true;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(505, 330);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(76, 22);
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnRetest
            // 
            this.btnRetest.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnRetest.Location = new System.Drawing.Point(151, 330);
            this.btnRetest.Name = "btnRetest";
            this.btnRetest.Size = new System.Drawing.Size(76, 22);
            this.btnRetest.TabIndex = 1;
            this.btnRetest.Text = "Retest";
            this.btnRetest.UseVisualStyleBackColor = true;
            this.btnRetest.Visible = false;
            this.btnRetest.Click += new System.EventHandler(this.btnRetest_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Location = new System.Drawing.Point(4, 308);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(580, 10);
            this.groupBox1.TabIndex = 6;
            this.groupBox1.TabStop = false;
            // 
            // FirmwareWizard
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(588, 359);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.btnRetest);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnNext);
            this.Controls.Add(this.pnlContent);
            this.Controls.Add(this.pnlLeft);
            this.Controls.Add(this.panel1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FirmwareWizard";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "FirmwareWizard";
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FirmwareWizard_FormClosing);
            this.Load += new System.EventHandler(this.FirmwareWizard_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbFileDownload)).EndInit();
            this.pnlLeft.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbleft)).EndInit();
            this.pnlContent.ResumeLayout(false);
            this.pnlContent.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel pnlLeft;
        private System.Windows.Forms.PictureBox pbFileDownload;
        private System.Windows.Forms.Label lblTitle;
        private System.Windows.Forms.Panel pnlContent;
        public System.Windows.Forms.Button btnNext;
        public System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Button btnRetest;
        private System.Windows.Forms.Label lblWelcome;
        private System.Windows.Forms.Label lblClickOnNext;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.PictureBox pbleft;
        private System.Windows.Forms.TextBox tbtitle;
    }
}
