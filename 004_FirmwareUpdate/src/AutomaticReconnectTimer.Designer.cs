namespace FirmwareUpdate
{
    partial class AutomaticReconnectTimer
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AutomaticReconnectTimer));
            this.tmrReconnect = new System.Windows.Forms.Timer(this.components);
            this.pnlTimer = new System.Windows.Forms.Panel();
            this.lblAutomaticCkbox = new System.Windows.Forms.Label();
            this.cbAcknowledge = new System.Windows.Forms.CheckBox();
            this.lblTimer = new System.Windows.Forms.Label();
            this.pbinfo = new System.Windows.Forms.PictureBox();
            this.lblReconnectMessage = new System.Windows.Forms.Label();
            this.lblWarning = new System.Windows.Forms.Label();
            this.pnlTimer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbinfo)).BeginInit();
            this.SuspendLayout();
            // 
            // tmrReconnect
            // 
            this.tmrReconnect.Interval = 1000;
            this.tmrReconnect.Tick += new System.EventHandler(this.tmrReconnect_Tick);
            // 
            // pnlTimer
            // 
            this.pnlTimer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlTimer.Controls.Add(this.lblWarning);
            this.pnlTimer.Controls.Add(this.lblAutomaticCkbox);
            this.pnlTimer.Controls.Add(this.cbAcknowledge);
            this.pnlTimer.Controls.Add(this.lblTimer);
            this.pnlTimer.Controls.Add(this.pbinfo);
            this.pnlTimer.Controls.Add(this.lblReconnectMessage);
            this.pnlTimer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTimer.Location = new System.Drawing.Point(0, 0);
            this.pnlTimer.Margin = new System.Windows.Forms.Padding(2);
            this.pnlTimer.Name = "pnlTimer";
            this.pnlTimer.Size = new System.Drawing.Size(411, 248);
            this.pnlTimer.TabIndex = 10;
            // 
            // lblAutomaticCkbox
            // 
            this.lblAutomaticCkbox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAutomaticCkbox.BackColor = System.Drawing.Color.Transparent;
            this.lblAutomaticCkbox.Location = new System.Drawing.Point(61, 188);
            this.lblAutomaticCkbox.Name = "lblAutomaticCkbox";
            this.lblAutomaticCkbox.Size = new System.Drawing.Size(318, 47);
            this.lblAutomaticCkbox.TabIndex = 15;
            this.lblAutomaticCkbox.Text = "Automatically reconnect to the panel at the completion of the firmware update and panel reset.";
            // 
            // cbAcknowledge
            // 
            this.cbAcknowledge.AutoEllipsis = true;
            this.cbAcknowledge.BackColor = System.Drawing.Color.Transparent;
            this.cbAcknowledge.Checked = true;
            this.cbAcknowledge.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbAcknowledge.Location = new System.Drawing.Point(34, 186);
            this.cbAcknowledge.Name = "cbAcknowledge";
            this.cbAcknowledge.Size = new System.Drawing.Size(17, 19);
            this.cbAcknowledge.TabIndex = 14;
            this.cbAcknowledge.UseVisualStyleBackColor = false;
            this.cbAcknowledge.CheckedChanged += new System.EventHandler(this.cbAcknowledge_CheckedChanged);
            // 
            // lblTimer
            // 
            this.lblTimer.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblTimer.BackColor = System.Drawing.Color.White;
            this.lblTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTimer.Font = new System.Drawing.Font("Microsoft Sans Serif", 24F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTimer.Location = new System.Drawing.Point(62, 98);
            this.lblTimer.Name = "lblTimer";
            this.lblTimer.Size = new System.Drawing.Size(106, 40);
            this.lblTimer.TabIndex = 11;
            this.lblTimer.Text = "00:03";
            // 
            // pbinfo
            // 
            this.pbinfo.Location = new System.Drawing.Point(8, 19);
            this.pbinfo.Name = "pbinfo";
            this.pbinfo.Size = new System.Drawing.Size(48, 49);
            this.pbinfo.TabIndex = 10;
            this.pbinfo.TabStop = false;
            // 
            // lblReconnectMessage
            // 
            this.lblReconnectMessage.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblReconnectMessage.BackColor = System.Drawing.Color.Transparent;
            this.lblReconnectMessage.Location = new System.Drawing.Point(61, 19);
            this.lblReconnectMessage.Name = "lblReconnectMessage";
            this.lblReconnectMessage.Size = new System.Drawing.Size(344, 67);
            this.lblReconnectMessage.TabIndex = 12;
            this.lblReconnectMessage.Text = resources.GetString("lblReconnectMessage.Text");
            // 
            // lblWarning
            // 
            this.lblWarning.AutoSize = true;
            this.lblWarning.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblWarning.ForeColor = System.Drawing.Color.Red;
            this.lblWarning.Location = new System.Drawing.Point(61, 154);
            this.lblWarning.Name = "lblWarning";
            this.lblWarning.Size = new System.Drawing.Size(283, 15);
            this.lblWarning.TabIndex = 16;
            this.lblWarning.Text = "Panel Update is in progress. Please wait....";
            this.lblWarning.Visible = false;
            // 
            // AutomaticReconnectTimer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlTimer);
            this.Name = "AutomaticReconnectTimer";
            this.Size = new System.Drawing.Size(411, 248);
            this.Load += new System.EventHandler(this.AutomaticReconnect_Load);
            this.pnlTimer.ResumeLayout(false);
            this.pnlTimer.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbinfo)).EndInit();
            this.ResumeLayout(false);

        }

        public System.Windows.Forms.Timer tmrReconnect;
        public System.Windows.Forms.Panel pnlTimer;
        public System.Windows.Forms.Label lblTimer;
        public System.Windows.Forms.PictureBox pbinfo;
        public System.Windows.Forms.Label lblReconnectMessage;
        public System.Windows.Forms.Label lblAutomaticCkbox;
        public System.Windows.Forms.CheckBox cbAcknowledge;
        public System.Windows.Forms.Label lblWarning;
    }
}
