Partial Class CompareReportCode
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CrystalReportCompareViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SuspendLayout()
        '
        'CrystalReportCompareViewer
        '
        Me.CrystalReportCompareViewer.ActiveViewIndex = -1
        Me.CrystalReportCompareViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportCompareViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportCompareViewer.DisplayGroupTree = False
        Me.CrystalReportCompareViewer.DisplayToolbar = False
        Me.CrystalReportCompareViewer.Location = New System.Drawing.Point(12, 47)
        Me.CrystalReportCompareViewer.Name = "CrystalReportCompareViewer"
        Me.CrystalReportCompareViewer.SelectionFormula = ""
        Me.CrystalReportCompareViewer.ShowGroupTreeButton = False
        Me.CrystalReportCompareViewer.ShowRefreshButton = False
        Me.CrystalReportCompareViewer.Size = New System.Drawing.Size(574, 226)
        Me.CrystalReportCompareViewer.TabIndex = 0
        Me.CrystalReportCompareViewer.ViewTimeSelectionFormula = ""
        '
        'CompareReportCode
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 300)
        Me.Controls.Add(Me.CrystalReportCompareViewer)
        Me.Name = "CompareReportCode"
        Me.Text = "CompareReport"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
