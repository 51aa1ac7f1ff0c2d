''' <summary>
''' A dialog that edits the global print settings for an account report. On load it copies the
''' global display flags, the last applied header and footer heights and gAcctInfo's custom text
''' into its controls, and Update stays disabled until a watched checkbox or text box changes.
''' Update checks the heights against their defaults and the page height, then writes everything
''' back to the globals and gAcctInfo. Both buttons raise OnEditAccountInformation before closing,
''' passing True only after a successful update so the listener can decide whether to refresh.
''' </summary>
Public Class EditAccountInformation
    ''' <summary>
    ''' The argument is True after the settings were saved and False when the dialog was cancelled.
    ''' </summary>
    Public Event OnEditAccountInformation(ByVal refresh As Boolean)

    ' Events
    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        On Error GoTo Err_Renamed

       gDisplayLogo = chkDisplayLogo.Checked

       gAccountName = chkAccountName.Checked
       gAccountNumber = chkAccountNumber.Checked
       gAddress = chkAddress.Checked
       gContact = chkContact.Checked
       gDataPhone = chkDataPhone.Checked
       gPanelType = chkPanelType.Checked
       gVoicePhone = chkVoicePhone.Checked
       gCustomText = chkDefaultCustomText.Checked

        ' An empty height, or one below its default minimum, shows the two minimums and leaves the
        ' form open. Each OrElse tests for an empty box before CDbl runs on it.
        If (txtHeaderHeight.Text.Equals(String.Empty) OrElse CDbl(txtHeaderHeight.Text) < gDefaultHeaderHeight) Or (txtFooterHeight.Text.Equals(String.Empty) OrElse CDbl(txtFooterHeight.Text) < gDefaultFooterHeight) Then
            MsgBox(GetMultiString(2269) & "(" + CStr(gDefaultHeaderHeight) + "," + CStr(gDefaultFooterHeight) + ")", MsgBoxStyle.OkOnly, GetMultiString(2267))
            Exit Sub
        ElseIf CLng(txtHeaderHeight.Text) + CLng(txtFooterHeight.Text) + gTopMargin + gBottomMargin + gDetailSection > gPageHeight Then
            MsgBox(GetMultiString(2268) & "(" + CStr(gPageHeight - (gTopMargin + gBottomMargin + gDetailSection)) + ")", MsgBoxStyle.OkOnly, GetMultiString(2267))
            Exit Sub
        Else
            ' gHeaderHeight and gFooterHeight receive the change from the previously applied
            ' value, not the absolute height: a previous value of 100 and a new one of 150 give
            ' 50. The deltas must be computed before the previous values are overwritten below.
            gHeaderHeight = CInt(txtHeaderHeight.Text) - gHeaderPrevVal
            gFooterHeight = CInt(txtFooterHeight.Text) - gFooterPrevVal
            gHeaderPrevVal = CInt(txtHeaderHeight.Text)
            gFooterPrevVal = CInt(txtFooterHeight.Text)
        End If

       ' The custom text is written below, so an account info object is created here if none
       ' exists yet.
       If gAcctInfo Is Nothing Then
          gAcctInfo = New clsAccountInfo
       End If

       gAcctInfo.CustomText1 = txtCustomText1.Text
       gAcctInfo.CustomText2 = txtCustomText2.Text
       gAcctInfo.CustomText3 = txtCustomText3.Text

        'Closing the Form 
        RaiseEvent OnEditAccountInformation(True)

        Me.Close()

Exit_Renamed:
        On Error Resume Next
        Exit Sub
' Any runtime error jumps here and leaves the handler at once, so no event is raised and the form
' stays open.
Err_Renamed:
        Resume Exit_Renamed
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent OnEditAccountInformation(False)
        Me.Close()
    End Sub

    Private Sub OnLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Err_Renamed

       chkDisplayLogo.Checked = gDisplayLogo

       chkAccountName.Checked = gAccountName
       chkAccountNumber.Checked = gAccountNumber
       chkAddress.Checked = gAddress
       chkContact.Checked = gContact
       chkDataPhone.Checked = gDataPhone
       chkDefaultCustomText.Checked = gCustomText
       chkDisplayLogo.Checked = gDisplayLogo
       chkPanelType.Checked = gPanelType
       chkVoicePhone.Checked = gVoicePhone
       txtHeaderHeight.Text = CStr(gHeaderPrevVal)
       txtFooterHeight.Text = CStr(gFooterPrevVal)

       ' Update starts disabled and is re-enabled by OnChange once the user alters a watched
       ' control.
       btnUpdate.Enabled = False

       ' The custom text boxes are editable only while the default custom text option is
       ' unchecked.
       If (chkDefaultCustomText.Checked) Then
          EnableCustomText(False)
       Else
          EnableCustomText(True)
       End If

       If gDisplayAccountInfo = False Then
          grbAccountDetails.Enabled = False
       End If

       txtHeaderHeight.Text = CStr(gHeaderPrevVal)
       txtFooterHeight.Text = CStr(gFooterPrevVal)
       txtCustomText1.Text = gAcctInfo.CustomText1
       txtCustomText2.Text = gAcctInfo.CustomText2
       txtCustomText3.Text = gAcctInfo.CustomText3

Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        Resume Exit_Renamed
    End Sub

    Private Sub EnableCustomText(ByVal displayStatus As Boolean)
        txtCustomText1.Enabled = displayStatus
        txtCustomText2.Enabled = displayStatus
        txtCustomText3.Enabled = displayStatus
    End Sub


    ''' <summary>
    ''' Checking the box replaces the custom text with gAcctInfo's defaults and locks the boxes.
    ''' Unchecking unlocks them but keeps whatever text they currently hold.
    ''' </summary>
    Private Sub OnDefaultCustomTextChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefaultCustomText.CheckedChanged
        On Error GoTo Err_Renamed

        If chkDefaultCustomText.Checked Then
            txtCustomText1.Text = gAcctInfo.DefaultCustomText1
            txtCustomText2.Text = gAcctInfo.DefaultCustomText2
            txtCustomText3.Text = gAcctInfo.DefaultCustomText3
            EnableCustomText(False)
        Else
            EnableCustomText(True)
        End If

Exit_Renamed:
        On Error Resume Next
        Exit Sub
Err_Renamed:
        Resume Exit_Renamed
    End Sub

    ''' <summary>
    ''' Sets every group, checkbox, label, button and the window title to numbered strings from
    ''' GetMultiString.
    ''' </summary>
    Private Sub LocalizeText()
        grbCustomizePrint.Text = GetMultiString(2245)
        grbChangeLogo.Text = GetMultiString(2246)
        grbAccountDetails.Text = GetMultiString(2247)
        grbHeaderFooterDetails.Text = GetMultiString(2248)
        grbCustomTextDetails.Text = GetMultiString(2249)
        chkDisplayLogo.Text = GetMultiString(2250)
        lblDefaultLogo.Text = GetMultiString(2251)
        chkAccountNumber.Text = GetMultiString(2252)
        chkAccountName.Text = GetMultiString(2253)
        chkAddress.Text = GetMultiString(2254)
        chkContact.Text = GetMultiString(2255)
        chkPanelType.Text = GetMultiString(2256)
        chkVoicePhone.Text = GetMultiString(2257)
        chkDataPhone.Text = GetMultiString(2258)
        lblHeaderHeight.Text = GetMultiString(2259)
        lblFooterHeight.Text = GetMultiString(2260)
        chkDefaultCustomText.Text = GetMultiString(2261)
        lblCustomText1.Text = GetMultiString(2262)
        lblCustomText2.Text = GetMultiString(2263)
        lblCustomText3.Text = GetMultiString(2264)
        btnUpdate.Text = GetMultiString(2265)
        btnCancel.Text = GetMultiString(2266)
        Me.Text = GetMultiString(2270)
    End Sub

    Private Sub OnKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHeaderHeight.KeyPress, txtFooterHeight.KeyPress
        ' Typed characters other than digits and control keys such as Backspace are discarded, so
        ' typing yields only whole non-negative heights.
        If (Char.IsControl(e.KeyChar) = False) And (Char.IsDigit(e.KeyChar) = False) Then
            e.Handled = True
        End If
    End Sub

    Private Sub OnChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccountName.CheckStateChanged, chkAccountNumber.CheckStateChanged, chkAddress.CheckStateChanged, chkContact.CheckStateChanged, chkDataPhone.CheckStateChanged, chkDisplayLogo.CheckStateChanged, chkPanelType.CheckStateChanged, chkVoicePhone.CheckStateChanged, txtCustomText1.TextChanged, txtCustomText2.TextChanged, txtCustomText3.TextChanged, txtFooterHeight.TextChanged, txtHeaderHeight.TextChanged
        btnUpdate.Enabled = True
    End Sub

End Class
