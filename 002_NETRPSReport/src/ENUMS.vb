''' <summary>
''' Enumerates Field values within the report.  The value MUST match the number assigned to the corresponding field.
''' </summary>
''' <remarks></remarks>
Public Enum MasterReportFields
    ''' <summary>
    ''' Names shared between these enums carry different numbers. For example, TextLabelAddress
    ''' is 4 here but 8 in MasterReportDataFields, so a value from one enum cannot index another
    ''' report.
    ''' </summary>
    TextLabelAccountNumber = 0
    TextLabelAccountName = 1
    TextLabelPanelType = 2
    TextLabelContact = 3
    TextLabelAddress = 4
    TextLabelVoicePhone = 5
    TextLabelDataPhone = 6
    TextPage = 7
    TextOf = 8
End Enum


''' <summary>
''' Enumerates Field values within the report.  The value MUST match the number assigned to the corresponding field.
''' </summary>
''' <remarks></remarks>
Public Enum NotesReportFields
    TextLabelAccountNumber = 0
    TextLabelAccountName = 1
    TextLabelPanelType = 2
    TextLabelCount = 3
    TextLabelAddress = 4
    TextLabelVoicePhone = 5
    TextLabelDataPhone = 6
    TextLabelNotesText = 7
    Logo = 8
    CustomText1 = 9
    CustomText2 = 10
    CustomText3 = 11
End Enum

''' <summary>
''' Enumerates Field values within the report.  The value MUST match the number assigned to the corresponding field.
''' </summary>
''' <remarks></remarks>
Public Enum MasterReportDataFields
    TextAccountNumber = 0
    TextAccountName = 1
    TextPanelType = 2
    TextContact = 3
    TextAddress = 4
    TextVoicePhone = 5
    TextDataPhone = 6
    TextTitle = 7
    TextLabelAddress = 8
    CustomText1 = 9
    CustomText2 = 10
    CustomText3 = 11
End Enum

''' <summary>
''' Enumerates report types
''' </summary>
''' <remarks></remarks>
Public Enum ReportType
    'NOTE:  This enum must exactly match what is in GCOM.BAS in the reports directory!!!
    rtPanel = 0
    rtSystem = 1
    rtAccount = 2
    rtList = 3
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
    ''' 1 is outside the 25 to 400 percentage range, so it never equals a real zoom level. The
    ''' actual percentage comes from the Zoom dialog.
    ''' </summary>
    Custom = 1
End Enum

Public Enum tbButton
    'place new enums in same order as tbReporter Toolbar buttons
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
    Customize
End Enum
