Option Strict On
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms

Public Class Zoom
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        txtBoxZoom.Focus() 'Sets focus on txtbox

    End Sub

#Region "Custom Events"

    ''' <summary>
    ''' Raised with the zoom value entered by the user
    ''' </summary>
    ''' <param name="zoom"></param>
    ''' <remarks></remarks>
    Public Event OnZoom(ByVal zoom As Integer)

#End Region


#Region "Command Buttons"

    ''' <summary>
    ''' Empty text raises no event, but the Finally still closes the form.
    ''' </summary>
    Private Sub btnZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoom.Click
        Try
            If txtBoxZoom.Text <> vbNullString Then
                RaiseEvent OnZoom(Int32.Parse(txtBoxZoom.Text.Trim))
            End If
        Catch ex As OverflowException
            ' A number too large for Int32 is treated as the maximum zoom, 400.
            RaiseEvent OnZoom(ZoomValue.zoom400)
        Finally
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only digits and backspace reach the box. Every other key, including '.' and '-', is
    ''' suppressed, so only non-negative whole numbers can be typed.
    ''' </summary>
    Private Sub txtBoxZoom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBoxZoom.KeyPress

        If Char.IsNumber(e.KeyChar) Then
            Return
        End If

        If e.KeyChar = ControlChars.Back And e.KeyChar <> "."c Then 'Check for backspace
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Pasted text bypasses KeyPress. Any non-digit here clears the whole box.
    ''' </summary>
    Private Sub txtBoxZoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBoxZoom.TextChanged

        Dim arr As Char() = txtBoxZoom.Text.ToCharArray 'Convert the string to an array of characters

        For Each c As Char In arr 'Loop through each characters in the string array
            If c >= "0"c AndAlso c <= "9"c Then 'If it's a number
                arr = CType(New [String](arr) & c, Char())
                'Adds that value to the end of the string array
            Else 'If it's not
                txtBoxZoom.Text = String.Empty 'Clear the textbox
                Exit For 'Exit

            End If
        Next

        ' The designer starts btnZoom disabled. It becomes enabled only while the box holds text.
        If txtBoxZoom.Text <> vbNullString Then btnZoom.Enabled = True Else btnZoom.Enabled = False
        'Sets btnZoom to enable or disabled depending on value in TextBox

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

End Class
