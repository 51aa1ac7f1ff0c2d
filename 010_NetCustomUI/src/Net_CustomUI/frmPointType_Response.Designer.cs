namespace Net_CustomUI
{
    partial class frmPointType_Response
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

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnSave = new System.Windows.Forms.Button();
            this.pbPointResponse = new System.Windows.Forms.PictureBox();
            this.lblPointIndexText = new System.Windows.Forms.Label();
            this.lblQuickhelp = new System.Windows.Forms.Label();
            this.lblNote1 = new System.Windows.Forms.Label();
            this.lblNote2 = new System.Windows.Forms.Label();
            this.toolTiphelp = new System.Windows.Forms.ToolTip(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.cmbPointType = new System.Windows.Forms.ComboBox();
            this.cmbCircuitStyle = new System.Windows.Forms.ComboBox();
            this.cmbPointResponse = new System.Windows.Forms.ComboBox();
            this.pbCircuitStyle = new System.Windows.Forms.PictureBox();
            this.lblPointType = new System.Windows.Forms.Label();
            this.lblCircuitStyle = new System.Windows.Forms.Label();
            this.lblPointResponse = new System.Windows.Forms.Label();
            this.btnHelp_PointType = new System.Windows.Forms.Button();
            this.btnHelp_CircuitStyle = new System.Windows.Forms.Button();
            this.btnHelpPointResponse = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            ((System.ComponentModel.ISupportInitialize)(this.pbPointResponse)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbCircuitStyle)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(490, 233);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(83, 23);
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "&Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnSave
            // 
            this.btnSave.Location = new System.Drawing.Point(398, 233);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(83, 23);
            this.btnSave.TabIndex = 3;
            this.btnSave.Text = "&Save";
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // pbPointResponse
            // 
            this.pbPointResponse.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pbPointResponse.Location = new System.Drawing.Point(0, 0);
            this.pbPointResponse.Name = "pbPointResponse";
            this.pbPointResponse.Size = new System.Drawing.Size(755, 232);
            this.pbPointResponse.TabIndex = 10;
            this.pbPointResponse.TabStop = false;
            // 
            // lblPointIndexText
            // 
            this.lblPointIndexText.AutoSize = true;
            this.lblPointIndexText.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.5F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblPointIndexText.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lblPointIndexText.Location = new System.Drawing.Point(10, 8);
            this.lblPointIndexText.Name = "lblPointIndexText";
            this.lblPointIndexText.Size = new System.Drawing.Size(0, 16);
            this.lblPointIndexText.TabIndex = 20;
            // 
            // lblQuickhelp
            // 
            this.lblQuickhelp.AutoSize = true;
            this.lblQuickhelp.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblQuickhelp.ForeColor = System.Drawing.Color.SteelBlue;
            this.lblQuickhelp.Location = new System.Drawing.Point(10, 222);
            this.lblQuickhelp.Name = "lblQuickhelp";
            this.lblQuickhelp.Size = new System.Drawing.Size(299, 16);
            this.lblQuickhelp.TabIndex = 21;
            this.lblQuickhelp.Text = "Quick help (Press F1 for the full help topic)";
            // 
            // lblNote1
            // 
            this.lblNote1.AutoSize = true;
            this.lblNote1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblNote1.ForeColor = System.Drawing.Color.Red;
            this.lblNote1.Location = new System.Drawing.Point(13, 241);
            this.lblNote1.Name = "lblNote1";
            this.lblNote1.Size = new System.Drawing.Size(383, 16);
            this.lblNote1.TabIndex = 22;
            this.lblNote1.Text = "NOTE: Dual EOL is only valid for panel version 3.01 and greater";
            // 
            // lblNote2
            // 
            this.lblNote2.AutoSize = true;
            this.lblNote2.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblNote2.ForeColor = System.Drawing.Color.Red;
            this.lblNote2.Location = new System.Drawing.Point(20, 258);
            this.lblNote2.Name = "lblNote2";
            this.lblNote2.Size = new System.Drawing.Size(364, 16);
            this.lblNote2.TabIndex = 23;
            this.lblNote2.Text = "            Dual EOL requires ICP-1K22AWG-10 (sold seperately)";
            // 
            // toolTiphelp
            // 
            this.toolTiphelp.AutoPopDelay = 5000;
            this.toolTiphelp.InitialDelay = 100;
            this.toolTiphelp.ReshowDelay = 100;
            // 
            // panel1
            // 
            this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.panel1.Controls.Add(this.pbPointResponse);
            this.panel1.Location = new System.Drawing.Point(13, 275);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(755, 232);
            this.panel1.TabIndex = 27;
            // 
            // cmbPointType
            // 
            this.cmbPointType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbPointType.FormattingEnabled = true;
            this.cmbPointType.Location = new System.Drawing.Point(82, 16);
            this.cmbPointType.Name = "cmbPointType";
            this.cmbPointType.Size = new System.Drawing.Size(138, 21);
            this.cmbPointType.TabIndex = 0;
            this.cmbPointType.SelectedIndexChanged += new System.EventHandler(this.cmbPointType_SelectedIndexChanged);
            // 
            // cmbCircuitStyle
            // 
            this.cmbCircuitStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbCircuitStyle.FormattingEnabled = true;
            this.cmbCircuitStyle.Location = new System.Drawing.Point(85, 19);
            this.cmbCircuitStyle.Name = "cmbCircuitStyle";
            this.cmbCircuitStyle.Size = new System.Drawing.Size(138, 21);
            this.cmbCircuitStyle.TabIndex = 2;
            this.cmbCircuitStyle.SelectedIndexChanged += new System.EventHandler(this.cmbCircuitStyle_SelectedIndexChanged);
            // 
            // cmbPointResponse
            // 
            this.cmbPointResponse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbPointResponse.FormattingEnabled = true;
            this.cmbPointResponse.Location = new System.Drawing.Point(397, 16);
            this.cmbPointResponse.Name = "cmbPointResponse";
            this.cmbPointResponse.Size = new System.Drawing.Size(68, 21);
            this.cmbPointResponse.TabIndex = 1;
            this.cmbPointResponse.SelectedIndexChanged += new System.EventHandler(this.cmbPointResponse_SelectedIndexChanged);
            // 
            // pbCircuitStyle
            // 
            this.pbCircuitStyle.Location = new System.Drawing.Point(312, 19);
            this.pbCircuitStyle.Name = "pbCircuitStyle";
            this.pbCircuitStyle.Size = new System.Drawing.Size(73, 42);
            this.pbCircuitStyle.TabIndex = 14;
            this.pbCircuitStyle.TabStop = false;
            // 
            // lblPointType
            // 
            this.lblPointType.AutoSize = true;
            this.lblPointType.Location = new System.Drawing.Point(9, 19);
            this.lblPointType.Name = "lblPointType";
            this.lblPointType.Size = new System.Drawing.Size(58, 13);
            this.lblPointType.TabIndex = 15;
            this.lblPointType.Text = "Point Type";
            // 
            // lblCircuitStyle
            // 
            this.lblCircuitStyle.AutoSize = true;
            this.lblCircuitStyle.Location = new System.Drawing.Point(12, 22);
            this.lblCircuitStyle.Name = "lblCircuitStyle";
            this.lblCircuitStyle.Size = new System.Drawing.Size(62, 13);
            this.lblCircuitStyle.TabIndex = 16;
            this.lblCircuitStyle.Text = "Circuit Style";
            // 
            // lblPointResponse
            // 
            this.lblPointResponse.AutoSize = true;
            this.lblPointResponse.Location = new System.Drawing.Point(309, 19);
            this.lblPointResponse.Name = "lblPointResponse";
            this.lblPointResponse.Size = new System.Drawing.Size(82, 13);
            this.lblPointResponse.TabIndex = 17;
            this.lblPointResponse.Text = "Point Response";
            // 
            // btnHelp_PointType
            // 
            this.btnHelp_PointType.Image = global::Net_CustomUI.Properties.Resources.Help_PointIndex;
            this.btnHelp_PointType.ImageAlign = System.Drawing.ContentAlignment.BottomLeft;
            this.btnHelp_PointType.Location = new System.Drawing.Point(224, 15);
            this.btnHelp_PointType.Name = "btnHelp_PointType";
            this.btnHelp_PointType.Size = new System.Drawing.Size(26, 21);
            this.btnHelp_PointType.TabIndex = 24;
            this.btnHelp_PointType.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btnHelp_PointType.UseVisualStyleBackColor = true;
            this.btnHelp_PointType.Click += new System.EventHandler(this.btnHelp_PointType_Click);
            // 
            // btnHelp_CircuitStyle
            // 
            this.btnHelp_CircuitStyle.Image = global::Net_CustomUI.Properties.Resources.Help_PointIndex;
            this.btnHelp_CircuitStyle.ImageAlign = System.Drawing.ContentAlignment.BottomLeft;
            this.btnHelp_CircuitStyle.Location = new System.Drawing.Point(227, 18);
            this.btnHelp_CircuitStyle.Name = "btnHelp_CircuitStyle";
            this.btnHelp_CircuitStyle.Size = new System.Drawing.Size(26, 21);
            this.btnHelp_CircuitStyle.TabIndex = 25;
            this.btnHelp_CircuitStyle.UseVisualStyleBackColor = true;
            this.btnHelp_CircuitStyle.Click += new System.EventHandler(this.btnHelp_CircuitStyle_Click);
            // 
            // btnHelpPointResponse
            // 
            this.btnHelpPointResponse.Image = global::Net_CustomUI.Properties.Resources.Help_PointIndex;
            this.btnHelpPointResponse.ImageAlign = System.Drawing.ContentAlignment.BottomLeft;
            this.btnHelpPointResponse.Location = new System.Drawing.Point(469, 15);
            this.btnHelpPointResponse.Name = "btnHelpPointResponse";
            this.btnHelpPointResponse.Size = new System.Drawing.Size(26, 21);
            this.btnHelpPointResponse.TabIndex = 26;
            this.btnHelpPointResponse.UseVisualStyleBackColor = true;
            this.btnHelpPointResponse.Click += new System.EventHandler(this.btnPointResponse_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.cmbPointType);
            this.groupBox1.Controls.Add(this.cmbPointResponse);
            this.groupBox1.Controls.Add(this.btnHelpPointResponse);
            this.groupBox1.Controls.Add(this.lblPointType);
            this.groupBox1.Controls.Add(this.lblPointResponse);
            this.groupBox1.Controls.Add(this.btnHelp_PointType);
            this.groupBox1.Location = new System.Drawing.Point(5, 31);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(756, 46);
            this.groupBox1.TabIndex = 28;
            this.groupBox1.TabStop = false;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.cmbCircuitStyle);
            this.groupBox2.Controls.Add(this.lblCircuitStyle);
            this.groupBox2.Controls.Add(this.btnHelp_CircuitStyle);
            this.groupBox2.Controls.Add(this.pbCircuitStyle);
            this.groupBox2.Location = new System.Drawing.Point(5, 77);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(756, 142);
            this.groupBox2.TabIndex = 29;
            this.groupBox2.TabStop = false;
            // 
            // frmPointType_Response
            // 
            this.AcceptButton = this.btnSave;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(771, 520);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.lblNote2);
            this.Controls.Add(this.lblNote1);
            this.Controls.Add(this.lblQuickhelp);
            this.Controls.Add(this.lblPointIndexText);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnSave);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmPointType_Response";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Point Index - Point Type / Response / Circuit Style";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmPointType_Response_FormClosing);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.draweve);
            ((System.ComponentModel.ISupportInitialize)(this.pbPointResponse)).EndInit();
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbCircuitStyle)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Button btnSave;
        private System.Windows.Forms.PictureBox pbPointResponse;
        private System.Windows.Forms.Label lblPointIndexText;
        private System.Windows.Forms.Label lblQuickhelp;
        private System.Windows.Forms.Label lblNote1;
        private System.Windows.Forms.Label lblNote2;
        private System.Windows.Forms.ToolTip toolTiphelp;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.ComboBox cmbPointType;
        private System.Windows.Forms.ComboBox cmbCircuitStyle;
        private System.Windows.Forms.ComboBox cmbPointResponse;
        private System.Windows.Forms.PictureBox pbCircuitStyle;
        private System.Windows.Forms.Label lblPointType;
        private System.Windows.Forms.Label lblCircuitStyle;
        private System.Windows.Forms.Label lblPointResponse;
        private System.Windows.Forms.Button btnHelp_PointType;
        private System.Windows.Forms.Button btnHelp_CircuitStyle;
        private System.Windows.Forms.Button btnHelpPointResponse;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.GroupBox groupBox2;
    }
}
