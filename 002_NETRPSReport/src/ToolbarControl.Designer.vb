<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolbarControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ImageListToolbar As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ImageListToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SuspendLayout()
        '
        'ImageListToolbar
        '
        Me.ImageListToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListToolbar.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageListToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip1
        '
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1061, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolbarControl
        '
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ToolbarControl"
        Me.Size = New System.Drawing.Size(1061, 43)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuItem400 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem300 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem200 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem150 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem100 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem75 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents MenuItemCustom As System.Windows.Forms.MenuItem
    Friend WithEvents tsMenuItem400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItemCustom As System.Windows.Forms.ToolStripMenuItem
End Class
