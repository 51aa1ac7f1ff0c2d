Partial Class frmPrint
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrint))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.btnExport = New System.Windows.Forms.Button
		Me.btnPrint = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.btnClear = New System.Windows.Forms.Button
		Me.btnSelect = New System.Windows.Forms.Button
		Me.lstReports = New System.Windows.Forms.CheckedListBox
		Me.sbPrint = New System.Windows.Forms.StatusBar
		Me.SuspendLayout()
		Me.btnExport.BackColor = System.Drawing.SystemColors.Control
		Me.btnExport.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnExport.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnExport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnExport.Location = New System.Drawing.Point(288, 152)
		Me.btnExport.Name = "btnExport"
		Me.btnExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnExport.Size = New System.Drawing.Size(81, 33)
		Me.btnExport.TabIndex = 6
		Me.btnExport.Text = "E&xport"
		Me.btnPrint.BackColor = System.Drawing.SystemColors.Control
		Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnPrint.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnPrint.Location = New System.Drawing.Point(288, 112)
		Me.btnPrint.Name = "btnPrint"
		Me.btnPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnPrint.Size = New System.Drawing.Size(81, 33)
		Me.btnPrint.TabIndex = 5
		Me.btnPrint.Text = "&Print"
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(288, 216)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(81, 33)
		Me.btnClose.TabIndex = 0
		Me.btnClose.Text = "&Close"
		Me.btnClear.BackColor = System.Drawing.SystemColors.Control
		Me.btnClear.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClear.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClear.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClear.Location = New System.Drawing.Point(288, 48)
		Me.btnClear.Name = "btnClear"
		Me.btnClear.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClear.Size = New System.Drawing.Size(81, 33)
		Me.btnClear.TabIndex = 3
		Me.btnClear.Text = "C&lear"
		Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
		Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSelect.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnSelect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSelect.Location = New System.Drawing.Point(288, 8)
		Me.btnSelect.Name = "btnSelect"
		Me.btnSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSelect.Size = New System.Drawing.Size(81, 33)
		Me.btnSelect.TabIndex = 2
		Me.btnSelect.Text = "&Select All"
		Me.lstReports.BackColor = System.Drawing.SystemColors.Window
		Me.lstReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstReports.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lstReports.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstReports.Location = New System.Drawing.Point(8, 8)
		Me.lstReports.Name = "lstReports"
		Me.lstReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstReports.Size = New System.Drawing.Size(273, 244)
		Me.lstReports.TabIndex = 1
		Me.sbPrint.Location = New System.Drawing.Point(0, 257)
		Me.sbPrint.Name = "sbPrint"
		Me.sbPrint.Size = New System.Drawing.Size(375, 17)
		Me.sbPrint.TabIndex = 4
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(375, 274)
		Me.ControlBox = False
		Me.Controls.Add(sbPrint)
		Me.Controls.Add(btnExport)
		Me.Controls.Add(btnPrint)
		Me.Controls.Add(btnClose)
		Me.Controls.Add(btnClear)
		Me.Controls.Add(btnSelect)
		Me.Controls.Add(lstReports)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(350, 249)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = mcMODULE_NAME
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Print Reports"
		Me.ResumeLayout(False)
	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. Do not modify it
	'using the code editor.
#End Region
End Class
