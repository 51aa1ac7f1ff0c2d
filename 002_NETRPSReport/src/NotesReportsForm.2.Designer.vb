Partial Class NotesReportsForm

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
        Me.CrystalNotesReport = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SuspendLayout()
        '
        'CrystalNotesReport
        '
        Me.CrystalNotesReport.ActiveViewIndex = -1
        Me.CrystalNotesReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CrystalNotesReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalNotesReport.DisplayGroupTree = False
        Me.CrystalNotesReport.DisplayToolbar = False
        Me.CrystalNotesReport.Location = New System.Drawing.Point(12, 48)
        Me.CrystalNotesReport.Name = "CrystalNotesReport"
        Me.CrystalNotesReport.SelectionFormula = ""
        Me.CrystalNotesReport.ShowGroupTreeButton = False
        Me.CrystalNotesReport.Size = New System.Drawing.Size(268, 264)
        Me.CrystalNotesReport.TabIndex = 0
        Me.CrystalNotesReport.ViewTimeSelectionFormula = ""
        '
        'NotesReportsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 324)
        Me.Controls.Add(Me.CrystalNotesReport)
        Me.Name = "NotesReportsForm"
        Me.Text = "NotesReportsForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
End Class
