<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditAccountInformation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grbCustomizePrint = New System.Windows.Forms.GroupBox()
        Me.grbCustomTextDetails = New System.Windows.Forms.GroupBox()
        Me.txtCustomText3 = New System.Windows.Forms.TextBox()
        Me.lblCustomText3 = New System.Windows.Forms.Label()
        Me.txtCustomText2 = New System.Windows.Forms.TextBox()
        Me.lblCustomText2 = New System.Windows.Forms.Label()
        Me.txtCustomText1 = New System.Windows.Forms.TextBox()
        Me.lblCustomText1 = New System.Windows.Forms.Label()
        Me.chkDefaultCustomText = New System.Windows.Forms.CheckBox()
        Me.grbHeaderFooterDetails = New System.Windows.Forms.GroupBox()
        Me.txtFooterHeight = New System.Windows.Forms.TextBox()
        Me.lblFooterHeight = New System.Windows.Forms.Label()
        Me.txtHeaderHeight = New System.Windows.Forms.TextBox()
        Me.lblHeaderHeight = New System.Windows.Forms.Label()
        Me.grbAccountDetails = New System.Windows.Forms.GroupBox()
        Me.chkVoicePhone = New System.Windows.Forms.CheckBox()
        Me.chkDataPhone = New System.Windows.Forms.CheckBox()
        Me.chkPanelType = New System.Windows.Forms.CheckBox()
        Me.chkContact = New System.Windows.Forms.CheckBox()
        Me.chkAddress = New System.Windows.Forms.CheckBox()
        Me.chkAccountName = New System.Windows.Forms.CheckBox()
        Me.chkAccountNumber = New System.Windows.Forms.CheckBox()
        Me.grbChangeLogo = New System.Windows.Forms.GroupBox()
        Me.lblDefaultLogo = New System.Windows.Forms.Label()
        Me.chkDisplayLogo = New System.Windows.Forms.CheckBox()
        Me.grbCustomizePrint.SuspendLayout()
        Me.grbCustomTextDetails.SuspendLayout()
        Me.grbHeaderFooterDetails.SuspendLayout()
        Me.grbAccountDetails.SuspendLayout()
        Me.grbChangeLogo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(204, 539)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 0
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(298, 539)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grbCustomizePrint
        '
        Me.grbCustomizePrint.Controls.Add(Me.grbCustomTextDetails)
        Me.grbCustomizePrint.Controls.Add(Me.grbHeaderFooterDetails)
        Me.grbCustomizePrint.Controls.Add(Me.grbAccountDetails)
        Me.grbCustomizePrint.Controls.Add(Me.grbChangeLogo)
        Me.grbCustomizePrint.Location = New System.Drawing.Point(12, 12)
        Me.grbCustomizePrint.Name = "grbCustomizePrint"
        Me.grbCustomizePrint.Size = New System.Drawing.Size(364, 510)
        Me.grbCustomizePrint.TabIndex = 2
        Me.grbCustomizePrint.TabStop = False
        Me.grbCustomizePrint.Text = "Customize Print Option"
        '
        'grbCustomTextDetails
        '
        Me.grbCustomTextDetails.Controls.Add(Me.txtCustomText3)
        Me.grbCustomTextDetails.Controls.Add(Me.lblCustomText3)
        Me.grbCustomTextDetails.Controls.Add(Me.txtCustomText2)
        Me.grbCustomTextDetails.Controls.Add(Me.lblCustomText2)
        Me.grbCustomTextDetails.Controls.Add(Me.txtCustomText1)
        Me.grbCustomTextDetails.Controls.Add(Me.lblCustomText1)
        Me.grbCustomTextDetails.Controls.Add(Me.chkDefaultCustomText)
        Me.grbCustomTextDetails.Location = New System.Drawing.Point(19, 351)
        Me.grbCustomTextDetails.Name = "grbCustomTextDetails"
        Me.grbCustomTextDetails.Size = New System.Drawing.Size(321, 141)
        Me.grbCustomTextDetails.TabIndex = 3
        Me.grbCustomTextDetails.TabStop = False
        Me.grbCustomTextDetails.Text = "Custom Text Details"
        '
        'txtCustomText3
        '
        Me.txtCustomText3.Location = New System.Drawing.Point(103, 109)
        Me.txtCustomText3.MaxLength = 100
        Me.txtCustomText3.Name = "txtCustomText3"
        Me.txtCustomText3.Size = New System.Drawing.Size(200, 20)
        Me.txtCustomText3.TabIndex = 7
        '
        'lblCustomText3
        '
        Me.lblCustomText3.AutoSize = True
        Me.lblCustomText3.Location = New System.Drawing.Point(12, 112)
        Me.lblCustomText3.Name = "lblCustomText3"
        Me.lblCustomText3.Size = New System.Drawing.Size(75, 13)
        Me.lblCustomText3.TabIndex = 6
        Me.lblCustomText3.Text = "Custom Text 3"
        '
        'txtCustomText2
        '
        Me.txtCustomText2.Location = New System.Drawing.Point(103, 79)
        Me.txtCustomText2.MaxLength = 100
        Me.txtCustomText2.Name = "txtCustomText2"
        Me.txtCustomText2.Size = New System.Drawing.Size(200, 20)
        Me.txtCustomText2.TabIndex = 5
        '
        'lblCustomText2
        '
        Me.lblCustomText2.AutoSize = True
        Me.lblCustomText2.Location = New System.Drawing.Point(12, 82)
        Me.lblCustomText2.Name = "lblCustomText2"
        Me.lblCustomText2.Size = New System.Drawing.Size(75, 13)
        Me.lblCustomText2.TabIndex = 4
        Me.lblCustomText2.Text = "Custom Text 2"
        '
        'txtCustomText1
        '
        Me.txtCustomText1.Location = New System.Drawing.Point(103, 48)
        Me.txtCustomText1.MaxLength = 100
        Me.txtCustomText1.Name = "txtCustomText1"
        Me.txtCustomText1.Size = New System.Drawing.Size(200, 20)
        Me.txtCustomText1.TabIndex = 3
        '
        'lblCustomText1
        '
        Me.lblCustomText1.AutoSize = True
        Me.lblCustomText1.Location = New System.Drawing.Point(12, 51)
        Me.lblCustomText1.Name = "lblCustomText1"
        Me.lblCustomText1.Size = New System.Drawing.Size(75, 13)
        Me.lblCustomText1.TabIndex = 2
        Me.lblCustomText1.Text = "Custom Text 1"
        '
        'chkDefaultCustomText
        '
        Me.chkDefaultCustomText.AutoSize = True
        Me.chkDefaultCustomText.Location = New System.Drawing.Point(20, 21)
        Me.chkDefaultCustomText.Name = "chkDefaultCustomText"
        Me.chkDefaultCustomText.Size = New System.Drawing.Size(141, 17)
        Me.chkDefaultCustomText.TabIndex = 0
        Me.chkDefaultCustomText.Text = "Use Default CustomText"
        Me.chkDefaultCustomText.UseVisualStyleBackColor = True
        '
        'grbHeaderFooterDetails
        '
        Me.grbHeaderFooterDetails.Controls.Add(Me.txtFooterHeight)
        Me.grbHeaderFooterDetails.Controls.Add(Me.lblFooterHeight)
        Me.grbHeaderFooterDetails.Controls.Add(Me.txtHeaderHeight)
        Me.grbHeaderFooterDetails.Controls.Add(Me.lblHeaderHeight)
        Me.grbHeaderFooterDetails.Location = New System.Drawing.Point(19, 258)
        Me.grbHeaderFooterDetails.Name = "grbHeaderFooterDetails"
        Me.grbHeaderFooterDetails.Size = New System.Drawing.Size(321, 86)
        Me.grbHeaderFooterDetails.TabIndex = 2
        Me.grbHeaderFooterDetails.TabStop = False
        Me.grbHeaderFooterDetails.Text = "Header/Footer Details"
        '
        'txtFooterHeight
        '
        Me.txtFooterHeight.Location = New System.Drawing.Point(108, 52)
        Me.txtFooterHeight.MaxLength = 5
        Me.txtFooterHeight.Name = "txtFooterHeight"
        Me.txtFooterHeight.Size = New System.Drawing.Size(200, 20)
        Me.txtFooterHeight.TabIndex = 3
        '
        'lblFooterHeight
        '
        Me.lblFooterHeight.AutoSize = True
        Me.lblFooterHeight.Location = New System.Drawing.Point(17, 57)
        Me.lblFooterHeight.Name = "lblFooterHeight"
        Me.lblFooterHeight.Size = New System.Drawing.Size(71, 13)
        Me.lblFooterHeight.TabIndex = 2
        Me.lblFooterHeight.Text = "Footer Height"
        '
        'txtHeaderHeight
        '
        Me.txtHeaderHeight.Location = New System.Drawing.Point(108, 21)
        Me.txtHeaderHeight.MaxLength = 5
        Me.txtHeaderHeight.Name = "txtHeaderHeight"
        Me.txtHeaderHeight.Size = New System.Drawing.Size(200, 20)
        Me.txtHeaderHeight.TabIndex = 1
        '
        'lblHeaderHeight
        '
        Me.lblHeaderHeight.AutoSize = True
        Me.lblHeaderHeight.Location = New System.Drawing.Point(17, 28)
        Me.lblHeaderHeight.Name = "lblHeaderHeight"
        Me.lblHeaderHeight.Size = New System.Drawing.Size(76, 13)
        Me.lblHeaderHeight.TabIndex = 0
        Me.lblHeaderHeight.Text = "Header Height"
        '
        'grbAccountDetails
        '
        Me.grbAccountDetails.Controls.Add(Me.chkVoicePhone)
        Me.grbAccountDetails.Controls.Add(Me.chkDataPhone)
        Me.grbAccountDetails.Controls.Add(Me.chkPanelType)
        Me.grbAccountDetails.Controls.Add(Me.chkContact)
        Me.grbAccountDetails.Controls.Add(Me.chkAddress)
        Me.grbAccountDetails.Controls.Add(Me.chkAccountName)
        Me.grbAccountDetails.Controls.Add(Me.chkAccountNumber)
        Me.grbAccountDetails.Location = New System.Drawing.Point(19, 108)
        Me.grbAccountDetails.Name = "grbAccountDetails"
        Me.grbAccountDetails.Size = New System.Drawing.Size(321, 141)
        Me.grbAccountDetails.TabIndex = 1
        Me.grbAccountDetails.TabStop = False
        Me.grbAccountDetails.Text = "Account Details"
        '
        'chkVoicePhone
        '
        Me.chkVoicePhone.AutoSize = True
        Me.chkVoicePhone.Location = New System.Drawing.Point(20, 110)
        Me.chkVoicePhone.Name = "chkVoicePhone"
        Me.chkVoicePhone.Size = New System.Drawing.Size(87, 17)
        Me.chkVoicePhone.TabIndex = 6
        Me.chkVoicePhone.Text = "Voice Phone"
        Me.chkVoicePhone.UseVisualStyleBackColor = True
        '
        'chkDataPhone
        '
        Me.chkDataPhone.AutoSize = True
        Me.chkDataPhone.Location = New System.Drawing.Point(145, 84)
        Me.chkDataPhone.Name = "chkDataPhone"
        Me.chkDataPhone.Size = New System.Drawing.Size(87, 17)
        Me.chkDataPhone.TabIndex = 5
        Me.chkDataPhone.Text = "Panel Phone"
        Me.chkDataPhone.UseVisualStyleBackColor = True
        '
        'chkPanelType
        '
        Me.chkPanelType.AutoSize = True
        Me.chkPanelType.Location = New System.Drawing.Point(20, 84)
        Me.chkPanelType.Name = "chkPanelType"
        Me.chkPanelType.Size = New System.Drawing.Size(80, 17)
        Me.chkPanelType.TabIndex = 4
        Me.chkPanelType.Text = "Panel Type"
        Me.chkPanelType.UseVisualStyleBackColor = True
        '
        'chkContact
        '
        Me.chkContact.AutoSize = True
        Me.chkContact.Location = New System.Drawing.Point(145, 57)
        Me.chkContact.Name = "chkContact"
        Me.chkContact.Size = New System.Drawing.Size(63, 17)
        Me.chkContact.TabIndex = 3
        Me.chkContact.Text = "Contact"
        Me.chkContact.UseVisualStyleBackColor = True
        '
        'chkAddress
        '
        Me.chkAddress.AutoSize = True
        Me.chkAddress.Location = New System.Drawing.Point(20, 57)
        Me.chkAddress.Name = "chkAddress"
        Me.chkAddress.Size = New System.Drawing.Size(64, 17)
        Me.chkAddress.TabIndex = 2
        Me.chkAddress.Text = "Address"
        Me.chkAddress.UseVisualStyleBackColor = True
        '
        'chkAccountName
        '
        Me.chkAccountName.AutoSize = True
        Me.chkAccountName.Location = New System.Drawing.Point(145, 29)
        Me.chkAccountName.Name = "chkAccountName"
        Me.chkAccountName.Size = New System.Drawing.Size(97, 17)
        Me.chkAccountName.TabIndex = 1
        Me.chkAccountName.Text = "Account Name"
        Me.chkAccountName.UseVisualStyleBackColor = True
        '
        'chkAccountNumber
        '
        Me.chkAccountNumber.AutoSize = True
        Me.chkAccountNumber.Location = New System.Drawing.Point(20, 29)
        Me.chkAccountNumber.Name = "chkAccountNumber"
        Me.chkAccountNumber.Size = New System.Drawing.Size(106, 17)
        Me.chkAccountNumber.TabIndex = 0
        Me.chkAccountNumber.Text = "Account Number"
        Me.chkAccountNumber.UseVisualStyleBackColor = True
        '
        'grbChangeLogo
        '
        Me.grbChangeLogo.Controls.Add(Me.lblDefaultLogo)
        Me.grbChangeLogo.Controls.Add(Me.chkDisplayLogo)
        Me.grbChangeLogo.Location = New System.Drawing.Point(19, 24)
        Me.grbChangeLogo.Name = "grbChangeLogo"
        Me.grbChangeLogo.Size = New System.Drawing.Size(321, 75)
        Me.grbChangeLogo.TabIndex = 0
        Me.grbChangeLogo.TabStop = False
        Me.grbChangeLogo.Text = "Logo"
        '
        'lblDefaultLogo
        '
        Me.lblDefaultLogo.AutoSize = True
        Me.lblDefaultLogo.Location = New System.Drawing.Point(17, 53)
        Me.lblDefaultLogo.Name = "lblDefaultLogo"
        Me.lblDefaultLogo.Size = New System.Drawing.Size(282, 13)
        Me.lblDefaultLogo.TabIndex = 1
        Me.lblDefaultLogo.Text = "Note: To change the Logo go to Reports >> Change Logo"
        '
        'chkDisplayLogo
        '
        Me.chkDisplayLogo.AutoSize = True
        Me.chkDisplayLogo.Location = New System.Drawing.Point(20, 25)
        Me.chkDisplayLogo.Name = "chkDisplayLogo"
        Me.chkDisplayLogo.Size = New System.Drawing.Size(87, 17)
        Me.chkDisplayLogo.TabIndex = 0
        Me.chkDisplayLogo.Text = "Display Logo"
        Me.chkDisplayLogo.UseVisualStyleBackColor = True
        '
        'EditAccountInformation
        '
        Me.AcceptButton = Me.btnUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(391, 574)
        Me.ControlBox = False
        Me.Controls.Add(Me.grbCustomizePrint)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditAccountInformation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Account Information"
        Me.grbCustomizePrint.ResumeLayout(False)
        Me.grbCustomTextDetails.ResumeLayout(False)
        Me.grbCustomTextDetails.PerformLayout()
        Me.grbHeaderFooterDetails.ResumeLayout(False)
        Me.grbHeaderFooterDetails.PerformLayout()
        Me.grbAccountDetails.ResumeLayout(False)
        Me.grbAccountDetails.PerformLayout()
        Me.grbChangeLogo.ResumeLayout(False)
        Me.grbChangeLogo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grbCustomizePrint As System.Windows.Forms.GroupBox
    Friend WithEvents grbChangeLogo As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefaultLogo As System.Windows.Forms.Label
    Friend WithEvents chkDisplayLogo As System.Windows.Forms.CheckBox
    Friend WithEvents grbAccountDetails As System.Windows.Forms.GroupBox
    Friend WithEvents chkVoicePhone As System.Windows.Forms.CheckBox
    Friend WithEvents chkDataPhone As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanelType As System.Windows.Forms.CheckBox
    Friend WithEvents chkContact As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddress As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccountName As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccountNumber As System.Windows.Forms.CheckBox
    Friend WithEvents grbHeaderFooterDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblHeaderHeight As System.Windows.Forms.Label
    Friend WithEvents txtHeaderHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtFooterHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblFooterHeight As System.Windows.Forms.Label
    Friend WithEvents grbCustomTextDetails As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustomText1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomText1 As System.Windows.Forms.Label
    Friend WithEvents chkDefaultCustomText As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomText3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomText3 As System.Windows.Forms.Label
    Friend WithEvents txtCustomText2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomText2 As System.Windows.Forms.Label
End Class
