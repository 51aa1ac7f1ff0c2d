namespace FirmwareUpdate
{
    partial class AutomaticReconnect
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
            this.pnlChkbox = new System.Windows.Forms.Panel();
            this.pbicon = new System.Windows.Forms.PictureBox();
            this.lblAutomaticCkbox = new System.Windows.Forms.Label();
            this.cbAcknowledge = new System.Windows.Forms.CheckBox();
            this.pnlChkbox.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbicon)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlChkbox
            // 
            this.pnlChkbox.Controls.Add(this.pbicon);
            this.pnlChkbox.Controls.Add(this.lblAutomaticCkbox);
            this.pnlChkbox.Controls.Add(this.cbAcknowledge);
            this.pnlChkbox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlChkbox.Location = new System.Drawing.Point(0, 0);
            this.pnlChkbox.Margin = new System.Windows.Forms.Padding(2);
            this.pnlChkbox.Name = "pnlChkbox";
            this.pnlChkbox.Size = new System.Drawing.Size(411, 248);
            this.pnlChkbox.TabIndex = 11;
            // 
            // pbicon
            // 
            this.pbicon.Location = new System.Drawing.Point(8, 16);
            this.pbicon.Name = "pbicon";
            this.pbicon.Size = new System.Drawing.Size(48, 49);
            this.pbicon.TabIndex = 14;
            this.pbicon.TabStop = false;
            // 
            // lblAutomaticCkbox
            // 
            this.lblAutomaticCkbox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAutomaticCkbox.BackColor = System.Drawing.Color.Transparent;
            this.lblAutomaticCkbox.Location = new System.Drawing.Point(88, 29);
            this.lblAutomaticCkbox.Name = "lblAutomaticCkbox";
            this.lblAutomaticCkbox.Size = new System.Drawing.Size(309, 67);
            this.lblAutomaticCkbox.TabIndex = 13;
            this.lblAutomaticCkbox.Text = "Automatically reconnect to the panel at the completion of the firmware update and panel reset.";
            // 
            // cbAcknowledge
            // 
            this.cbAcknowledge.AutoEllipsis = true;
            this.cbAcknowledge.BackColor = System.Drawing.Color.Transparent;
            this.cbAcknowledge.Checked = true;
            this.cbAcknowledge.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbAcknowledge.Location = new System.Drawing.Point(65, 27);
            this.cbAcknowledge.Name = "cbAcknowledge";
            this.cbAcknowledge.Size = new System.Drawing.Size(17, 19);
            this.cbAcknowledge.TabIndex = 1;
            this.cbAcknowledge.UseVisualStyleBackColor = false;
            this.cbAcknowledge.CheckedChanged += new System.EventHandler(this.cbAcknowledge_CheckedChanged);
            // 
            // AutomaticReconnect
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlChkbox);
            this.Name = "AutomaticReconnect";
            this.Size = new System.Drawing.Size(411, 248);
            this.Load += new System.EventHandler(this.AutomaticReconnect_Load);
            this.pnlChkbox.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbicon)).EndInit();
            this.ResumeLayout(false);

        }

        public System.Windows.Forms.Panel pnlChkbox;
        public System.Windows.Forms.Label lblAutomaticCkbox;
        public System.Windows.Forms.CheckBox cbAcknowledge;
        public System.Windows.Forms.PictureBox pbicon;
    }
}
