''' <summary>
''' Enumerations naming master and notes report fields, preset zoom percentages and toolbar buttons;
''' members without explicit values are numbered from zero in declared order, so reordering them
''' changes their numbers.
''' </summary>
Public Enum MasterReportDataFields
	TextAccountNumber
	TextAccountName
	TextPanelType
	TextContact
	TextAddress
	TextVoicePhone
	TextDataPhone
	TextTitle
End Enum

Public Enum MasterReportFields
	TextLabelAccountNumber
	TextLabelAccountName
	TextLabelPanelType
	TextLabelContact
	TextLabelAddress
	TextLabelVoicePhone
	TextLabelDataPhone
	TextPage
	TextOf
End Enum

Public Enum NotesReportFields
	TextLabelAccountNumber
	TextLabelAccountName
	TextLabelPanelType
	TextLabelContact
	TextLabelAddress
	TextLabelVoicePhone
	TextLabelDataPhone
	TextLabelNotesText
	Logo
End Enum

Public Enum ZoomValue
	zoom400 = 400
	zoom300 = 300
	zoom200 = 200
	zoom150 = 150
	zoom100 = 100
	zoom75 = 75
	zoom50 = 50
	zoom25 = 25
	''' <summary>
	''' Each preset's value equals its zoom percentage, so zoom75 converts to 75; Custom takes 1,
	''' which no preset uses.
	''' </summary>
	Custom = 1
End Enum

Public Enum tbButton
	Print
	SaveAs
	ChangeLogo
	MultipleReports
	FirstRecord
	PreviousRecord
	NextRecord
	LastRecord
	Search
	GotoRecord
End Enum
