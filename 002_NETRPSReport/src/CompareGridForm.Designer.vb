Partial Class CompareGridForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BtnPrintResults As System.Windows.Forms.Button
    Friend WithEvents DataGridCompareResults As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataGridCompareResults = New System.Windows.Forms.DataGrid
        Me.BtnPrintResults = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.DataGridCompareResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridCompareResults
        '
        Me.DataGridCompareResults.CaptionVisible = False
        Me.DataGridCompareResults.DataMember = ""
        Me.DataGridCompareResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridCompareResults.Location = New System.Drawing.Point(16, 56)
        Me.DataGridCompareResults.Name = "DataGridCompareResults"
        Me.DataGridCompareResults.Size = New System.Drawing.Size(360, 216)
        Me.DataGridCompareResults.TabIndex = 0
        '
        'BtnPrintResults
        '
        Me.BtnPrintResults.Location = New System.Drawing.Point(152, 288)
        Me.BtnPrintResults.Name = "BtnPrintResults"
        Me.BtnPrintResults.TabIndex = 1
        Me.BtnPrintResults.Text = "Print"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Compared Results"
        '
        'CompareGridForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 325)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnPrintResults)
        Me.Controls.Add(Me.DataGridCompareResults)
        Me.Name = "CompareGridForm"
        Me.Text = "CompareGridForm"
        CType(Me.DataGridCompareResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
