''' <summary>
''' The search dialog of the report windows: each Find raises OnSearch with the text, and the
''' dialog stays open for the next match until it is closed.
''' </summary>
Public Class SearchText
    Inherits System.Windows.Forms.Form

    Public Delegate Sub SearchHandler(ByVal str As String)
    Public Event OnSearch As SearchHandler

    Private WithEvents txtSearch As New TextBox
    Private WithEvents btnFind As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = ReportText(588).Trim
        txtSearch.SetBounds(16, 24, 208, 20)
        btnFind.SetBounds(240, 22, 72, 24)
        btnFind.Text = ReportText(560).Trim
        btnFind.Enabled = False
        btnCancel.SetBounds(240, 54, 72, 24)
        btnCancel.Text = "&Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = btnFind
        Me.CancelButton = btnCancel
        Me.ClientSize = New Size(328, 92)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {txtSearch, btnFind, btnCancel})
    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        RaiseEvent OnSearch(txtSearch.Text)
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.TextChanged
        btnFind.Enabled = txtSearch.Text <> vbNullString
    End Sub
End Class
