Partial Class frmFile
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ckbApplyAll = New System.Windows.Forms.CheckBox
		Me.cboFormat = New System.Windows.Forms.ComboBox
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnSave = New System.Windows.Forms.Button
		Me.txtFileName = New System.Windows.Forms.TextBox
		Me.lstDir = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
		Me.lstDrive = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
		Me.lstFileName = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
		Me.lblFormat = New System.Windows.Forms.Label
		Me.lblFileName = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'ckbApplyAll
		'
		Me.ckbApplyAll.BackColor = System.Drawing.SystemColors.Control
		Me.ckbApplyAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckbApplyAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckbApplyAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckbApplyAll.Location = New System.Drawing.Point(8, 220)
		Me.ckbApplyAll.Name = "ckbApplyAll"
		Me.ckbApplyAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckbApplyAll.Size = New System.Drawing.Size(153, 39)
		Me.ckbApplyAll.TabIndex = 9
		Me.ckbApplyAll.Text = "Apply To All"
		Me.ckbApplyAll.UseVisualStyleBackColor = False
		'
		'cboFormat
		'
		Me.cboFormat.BackColor = System.Drawing.SystemColors.Window
		Me.cboFormat.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFormat.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboFormat.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboFormat.Location = New System.Drawing.Point(136, 192)
		Me.cboFormat.Name = "cboFormat"
		Me.cboFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboFormat.Size = New System.Drawing.Size(393, 22)
		Me.cboFormat.TabIndex = 7
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Location = New System.Drawing.Point(536, 192)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.Size = New System.Drawing.Size(89, 25)
		Me.btnCancel.TabIndex = 5
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnSave
		'
		Me.btnSave.BackColor = System.Drawing.SystemColors.Control
		Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSave.Location = New System.Drawing.Point(536, 160)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSave.Size = New System.Drawing.Size(89, 25)
		Me.btnSave.TabIndex = 4
		Me.btnSave.Text = "Save"
		Me.btnSave.UseVisualStyleBackColor = False
		'
		'txtFileName
		'
		Me.txtFileName.AcceptsReturn = True
		Me.txtFileName.BackColor = System.Drawing.SystemColors.Window
		Me.txtFileName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFileName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFileName.Location = New System.Drawing.Point(136, 160)
		Me.txtFileName.MaxLength = 0
		Me.txtFileName.Name = "txtFileName"
		Me.txtFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFileName.Size = New System.Drawing.Size(393, 25)
		Me.txtFileName.TabIndex = 3
		'
		'lstDir
		'
		Me.lstDir.BackColor = System.Drawing.SystemColors.Window
		Me.lstDir.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstDir.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstDir.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstDir.FormattingEnabled = True
		Me.lstDir.IntegralHeight = False
		Me.lstDir.Location = New System.Drawing.Point(368, 24)
		Me.lstDir.Name = "lstDir"
		Me.lstDir.Size = New System.Drawing.Size(185, 126)
		Me.lstDir.TabIndex = 2
		'
		'lstDrive
		'
		Me.lstDrive.BackColor = System.Drawing.SystemColors.Window
		Me.lstDrive.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstDrive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstDrive.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstDrive.FormattingEnabled = True
		Me.lstDrive.Location = New System.Drawing.Point(368, 0)
		Me.lstDrive.Name = "lstDrive"
		Me.lstDrive.Size = New System.Drawing.Size(185, 21)
		Me.lstDrive.TabIndex = 1
		'
		'lstFileName
		'
		Me.lstFileName.BackColor = System.Drawing.SystemColors.Window
		Me.lstFileName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstFileName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstFileName.FormattingEnabled = True
		Me.lstFileName.Location = New System.Drawing.Point(0, 0)
		Me.lstFileName.Name = "lstFileName"
		Me.lstFileName.Pattern = "*.*"
		Me.lstFileName.Size = New System.Drawing.Size(361, 144)
		Me.lstFileName.TabIndex = 0
		'
		'lblFormat
		'
		Me.lblFormat.BackColor = System.Drawing.SystemColors.Control
		Me.lblFormat.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFormat.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFormat.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFormat.Location = New System.Drawing.Point(8, 192)
		Me.lblFormat.Name = "lblFormat"
		Me.lblFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFormat.Size = New System.Drawing.Size(121, 25)
		Me.lblFormat.TabIndex = 8
		Me.lblFormat.Text = "Export Format:"
		'
		'lblFileName
		'
		Me.lblFileName.BackColor = System.Drawing.SystemColors.Control
		Me.lblFileName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFileName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFileName.Location = New System.Drawing.Point(8, 168)
		Me.lblFileName.Name = "lblFileName"
		Me.lblFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFileName.Size = New System.Drawing.Size(73, 17)
		Me.lblFileName.TabIndex = 6
		Me.lblFileName.Text = "Filename:"
		'
		'frmFile
		'
		Me.AcceptButton = Me.btnSave
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(638, 261)
		Me.ControlBox = False
		Me.Controls.Add(Me.ckbApplyAll)
		Me.Controls.Add(Me.cboFormat)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.txtFileName)
		Me.Controls.Add(Me.lstDir)
		Me.Controls.Add(Me.lstDrive)
		Me.Controls.Add(Me.lstFileName)
		Me.Controls.Add(Me.lblFormat)
		Me.Controls.Add(Me.lblFileName)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFile"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Save Report As"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
