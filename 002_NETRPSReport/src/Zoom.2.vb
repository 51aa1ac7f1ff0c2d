''' <summary>
''' Dialog that collects a whole-number zoom value, reports it through the OnZoom event and then
''' closes. The key filter keeps the box to digits and backspace. The text handler enables the zoom
''' button only while the box has text. The button handler parses that text and raises the event.
''' </summary>
Public Class Zoom
    Public Event OnZoom(ByVal zoom As Int32)
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtBoxZoom.Focus()
    End Sub
    Private Sub btnZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoom.Click
        Try
            If Not (txtBoxZoom.Text = vbNullString) Then _
            RaiseEvent OnZoom(Int32.Parse(txtBoxZoom.Text.Trim()))
        Catch ex As OverflowException
            ' A number too large for Int32, such as 99999999999, raises a zoom of 400 instead of
            ' the typed value.
            RaiseEvent OnZoom(400)
        Finally
        Close()
        End Try
    End Sub

    Private Sub txtBoxZoom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBoxZoom.KeyPress
        If Not (Char.IsNumber(e.KeyChar)) Then

            'allow also backspace (need for use backspace) 
            Dim c As Boolean = (e.KeyChar = Chr(8)) And (e.KeyChar <> Chr(46))
            If (c) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub txtBoxZoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBoxZoom.TextChanged
        If Not (txtBoxZoom.Text = vbNullString) Then
            btnZoom.Enabled = True
        Else
            btnZoom.Enabled = False
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

End Class
