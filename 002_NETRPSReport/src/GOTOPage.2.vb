' Dialog that reads a page number typed as digits, raises OnGoto with it, then closes itself.
' Keystroke filtering keeps the input numeric, and OK is enabled only while the box has text.
Imports NET_RPSReport.modGlobals
Imports NET_RPSReport.modErrorHandler

Public Class GOTOPage

	Public Event OnGoto(ByVal page As Integer)

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Me.Text = ReportText(582).Trim

	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		' A number too large for Integer raises OverflowException, which is swallowed so the
		' dialog stays open without raising OnGoto.
		Dim Ex As OverflowException
		If txtPageNum.Text <> Nothing Then
			Try
				RaiseEvent OnGoto(Integer.Parse(txtPageNum.Text.Trim()))
				Me.Close()
			Catch Ex
			End Try
		End If
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	Private Sub txtPageNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPageNum.KeyPress

		If Not Char.IsNumber(e.KeyChar) Then
			' Backspace is the only non-digit key let through; every other non-digit key is
			' discarded.
			If e.KeyChar = ChrW(Keys.Back) And (Not e.KeyChar = ChrW(Keys.Delete)) Then
				e.Handled = False
			Else
				e.Handled = True
			End If
		End If

	End Sub

	Private Sub txtPageNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPageNum.TextChanged
		If txtPageNum.Text <> Nothing Then
			btnOK.Enabled = True
		Else
			btnOK.Enabled = False
		End If
	End Sub

End Class
