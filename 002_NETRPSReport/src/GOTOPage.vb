Public Class GOTOPage

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.Text = ReportText(582).Trim
    End Sub

#Region "Event Declarations"
    Public Event OnGoto(ByVal page As Integer)
#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'This method fires when someone clicks the OK button
        If txtPageNum.Text <> vbNullString Then
            Try
                ' Text holds only digits here, so Parse fails only above 2147483647; that
                ' OverflowException keeps the dialog open without raising OnGoto.
                RaiseEvent OnGoto(Integer.Parse(txtPageNum.Text.Trim))
                Me.Close()
            Catch oo As OverflowException
            End Try

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'User canceled , just close the form 
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets digits and Backspace through and drops every other key.
    ''' </summary>
    Private Sub txtPageNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPageNum.KeyPress
        'Make sure all entered text are numbers
        If Not Char.IsNumber(e.KeyChar) Then
            If e.KeyChar = ControlChars.Back And e.KeyChar <> "."c Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Catches pasted text, which skips KeyPress; any non-digit clears the whole box, and that
    ''' clearing re-enters this handler and disables OK.
    ''' </summary>
    Private Sub txtPageNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPageNum.TextChanged
        Dim ch() As Char = Me.txtPageNum.Text.ToCharArray
        For Each c As Char In ch
            If c < "0"c OrElse c > "9"c Then
                Me.txtPageNum.Text = String.Empty
                Exit For
            Else
                'Add this character to array
                ch = New String(ch) & c
            End If
        Next
        If Me.txtPageNum.Text <> vbNullString Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub
End Class
