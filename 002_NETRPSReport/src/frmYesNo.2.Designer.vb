Partial Class frmYesNo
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmYesNo))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.ToolTip1.Active = True
        Me.btnNo = New System.Windows.Forms.Button
        Me.btnYes = New System.Windows.Forms.Button
        Me.imgExclamation = New System.Windows.Forms.PictureBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Yes/No Form"
        Me.ClientSize = New System.Drawing.Size(245, 109)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.ControlBox = False
        Me.Font = New System.Drawing.Font("Arial Black", 24!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleBaseSize = New System.Drawing.Size(20, 46)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmYesNo"
        Me.btnNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.btnNo
        Me.btnNo.Text = "No"
        Me.AcceptButton = Me.btnNo
        Me.btnNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNo.Size = New System.Drawing.Size(49, 25)
        Me.btnNo.Location = New System.Drawing.Point(128, 72)
        Me.btnNo.TabIndex = 2
        Me.btnNo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNo.CausesValidation = True
        Me.btnNo.Enabled = True
        Me.btnNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNo.TabStop = True
        Me.btnNo.Name = "btnNo"
        Me.btnYes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnYes.Text = "Yes"
        Me.btnYes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnYes.Size = New System.Drawing.Size(49, 25)
        Me.btnYes.Location = New System.Drawing.Point(64, 72)
        Me.btnYes.TabIndex = 1
        Me.btnYes.BackColor = System.Drawing.SystemColors.Control
        Me.btnYes.CausesValidation = True
        Me.btnYes.Enabled = True
        Me.btnYes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnYes.TabStop = True
        Me.btnYes.Name = "btnYes"
        Me.imgExclamation.Size = New System.Drawing.Size(32, 32)
        Me.imgExclamation.Location = New System.Drawing.Point(16, 16)
        Me.imgExclamation.Enabled = True
        Me.imgExclamation.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgExclamation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.imgExclamation.Visible = True
        Me.imgExclamation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.imgExclamation.Name = "imgExclamation"
        Me.lblMessage.Text = "The filename you have specified already exists.  Do you wish to overwrite the exi" & _
        "sting file?"
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Size = New System.Drawing.Size(161, 41)
        Me.lblMessage.Location = New System.Drawing.Point(64, 8)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.Enabled = True
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessage.UseMnemonic = True
        Me.lblMessage.Visible = True
        Me.lblMessage.AutoSize = False
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblMessage.Name = "lblMessage"
        Me.Controls.Add(btnNo)
        Me.Controls.Add(btnYes)
        Me.Controls.Add(imgExclamation)
        Me.Controls.Add(lblMessage)
    End Sub
#End Region

End Class
