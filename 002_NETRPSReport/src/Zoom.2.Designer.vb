Partial Class Zoom
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnZoom = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtBoxZoom = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnZoom
        '
        Me.btnZoom.Enabled = False
        Me.btnZoom.Location = New System.Drawing.Point(280, 8)
        Me.btnZoom.Name = "btnZoom"
        Me.btnZoom.Size = New System.Drawing.Size(72, 24)
        Me.btnZoom.TabIndex = 5
        Me.btnZoom.Text = "&Zoom"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(12, 14)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(222, 18)
        Me.label1.TabIndex = 4
        Me.label1.Text = "Enter the Custom Zoom Value (25 - 400)"
        '
        'txtBoxZoom
        '
        Me.txtBoxZoom.Location = New System.Drawing.Point(85, 40)
        Me.txtBoxZoom.Name = "txtBoxZoom"
        Me.txtBoxZoom.Size = New System.Drawing.Size(72, 20)
        Me.txtBoxZoom.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(280, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        '
        'Zoom
        '
        Me.AcceptButton = Me.btnZoom
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(362, 79)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnZoom)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.txtBoxZoom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Zoom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Zoom"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
