Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Reflection
Imports BRATEZA.DatFileIntegration
Imports GlobalSettings

''' <summary>
''' Report building for panel programming. The data readers produce two-dimensional string arrays
''' used from index 1 in both dimensions, with headings in row 1. Each array is stored in a
''' collection keyed by page ID or by special-case ID.
''' </summary>
Module modReporterFunctions
    Private Const mcMODULE_NAME As String = "modReporterFunctions"

    ''' <summary>
    ''' When True, ReadReportData masks values in the columns named in gsListColName and in the RFID
    ''' password row. DisplayReport then takes its title from glTitleSecPasscode.
    ''' </summary>
    Public gbSecPasscode As Boolean
    Public glSecPasscode As Long
    ''' <summary>
    ''' This is the ReportText ID of the title used when gbSecPasscode is set.
    ''' </summary>
    Public glTitleSecPasscode As Long
    Public gsSecPasscode As String
    Public glPanelTypeID As Long
    Public gsListName As String
    ''' <summary>
    ''' These are the header texts of the columns to mask. The collection must be set before
    ''' ReadReportData runs, because a Nothing value makes it fail.
    ''' </summary>
    Public gsListColName As Collection
    Public gsListColName1 As String
    Public gsListColName2 As String
    Public gsListColName3 As String
    Public gsListColName4 As String
    Public gsListColName5 As String

    ''' <summary>
    ''' Fills colMaster with one clsMaster per Master_Report row for the panel type and the current
    ''' gAppMode, in LIST_INDEX order. Each master holds its Sub_Report rows. colMaster is keyed by
    ''' LIST_INDEX and each mcolSubReports by SR_INDEX, both as strings.
    ''' </summary>
    Function ReadMasterReportInfo(ByRef lPanelType As Integer, ByRef colMaster As Collection) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the MasterReport
        '               info into a collection. It then reads
        '               into that collection the subReport points.
        '               It is a database read. The report can be
        '               run either from the connected database or from
        '               a database loaded with a PIF
        '
        'PARAMETERS:    lPanelType - the panel type to read the reports for.
        '               colMaster - collection holding master info.
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++

        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim rs As DAO.Recordset
        Dim rsSub As DAO.Recordset
        Dim db As DAO.Database
        Dim clsMas As clsMaster
        Dim clsSr As clsSub
        Dim sSQL As String, sFilter As String
        Dim bReadOnly As Boolean

        ReadMasterReportInfo = 0
        sFilter = "Master_Report"

        ' sFilter names the table that the secure open is for. A failed open raises 6601 above
        ' vbObjectError, and the handler returns that number.
        lRetVal = modDbObj.OpenSecureDB(sFilter, db, bReadOnly)
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6601)
        End If

        sSQL = "SELECT MR_ID, LIST_INDEX, LIST_TEXT_ID, TITLE_TEXT_ID FROM Master_Report WHERE PANEL_TYPE_ID = " & lPanelType & " AND APP_MODE = " & CStr(gAppMode) & " ORDER BY LIST_INDEX"
        lRetVal = modDbObj.gDbObj.CreateDynaWise(db, rs, sSQL, 2, "Reporter", 4)
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6301)
        End If
        ' DAO raises on MoveFirst when the recordset is empty. A panel type and mode with no
        ' master reports therefore returns an error code, not an empty collection.
        rs.MoveFirst()
        Do Until rs.EOF
            clsMas = New clsMaster
            With clsMas
                ' CInt raises on a Null in any ID column, which ends the read through the error
                ' handler.
                .mlMaster_ID = CInt(rs.Fields("MR_ID").Value)
                .mlListIndex = CInt(rs.Fields("LIST_INDEX").Value)
                .mlListText_ID = CInt(rs.Fields("LIST_TEXT_ID").Value)
                .mlTitleText_ID = CInt(rs.Fields("TITLE_TEXT_ID").Value)
            End With

            ' Sub reports come back in SR_INDEX order, and DisplayReport later walks them in that
            ' order. A master report with no Sub_Report rows makes MoveFirst raise, which ends the
            ' whole read.
            sSQL = "SELECT PAGE_ID, SC_ID, SR_INDEX, SR_POSITION, DSR_ID FROM Sub_Report WHERE MR_ID = " & clsMas.mlMaster_ID & " ORDER BY SR_INDEX"
            lRetVal = modDbObj.gDbObj.CreateDynaWise(db, rsSub, sSQL, 2, "Reporter", 4)
            If lRetVal <> ERROR_SUCCESS Then
                Err.Raise(vbObjectError + 6302)
            End If
            'Add each subreport
            rsSub.MoveFirst()
            Do Until rsSub.EOF
                clsSr = New clsSub
                With clsSr
                    .mlPageID = CInt(rsSub.Fields("PAGE_ID").Value)
                    ' The text columns are forced to String by concatenation. SC_ID selects the
                    ' special-case reader in DisplayReport, so its exact text decides how the sub
                    ' report is read.
                    .msSpecialCaseID = "" & rsSub.Fields("SC_ID").Value
                    .mlSubReportIndex = CInt(rsSub.Fields("SR_INDEX").Value)
                    .msPosition = "" & rsSub.Fields("SR_POSITION").Value
                    .msDesignerID = "" & rsSub.Fields("DSR_ID").Value
                End With
                ' A repeated SR_INDEX within one master makes Add raise on the duplicate key and
                ' ends the read.
                clsMas.mcolSubReports.Add(clsSr, CStr(clsSr.mlSubReportIndex))
                rsSub.MoveNext()
            Loop

            ' A repeated LIST_INDEX makes Add raise. Masters added before that stay in colMaster
            ' even though the function returns an error.
            colMaster.Add(clsMas, CStr(clsMas.mlListIndex))
            rs.MoveNext()
        Loop

ExitHandler:
        ' Depending on where the read stopped, any of these objects may be Nothing or already
        ' closed. Errors while releasing them are ignored.
        On Error Resume Next
        rsSub.Close()
        rs.Close()
        db.Close()
        rsSub = Nothing
        rs = Nothing
        db = Nothing
        clsMas = Nothing
        clsSr = Nothing

        Exit Function
ErrorHandler:
        ' The error number is returned to the caller after it has been shown in a message box and
        ' logged. Every function in this module with an ErrorHandler label ends the same way.
        ReadMasterReportInfo = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadMasterReportInfo()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Builds one table for a property page and stores it in colData under the page ID. Row 1 holds
    ''' headings and column 1 holds row labels. The values are each data object's display text. When
    ''' gbSecPasscode is set, values in secure columns are replaced by asterisks.
    ''' </summary>
    Private Function ReadReportData(ByVal objPropPage As PEGDLL.clsPropertyPage, ByVal colData As Collection) As Long
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the report data
        '               from the PropertyPage and puts it into the
        '               data collection.
        '
        'PARAMETERS:
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++

        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim iRows As Integer
        Dim iColumns As Integer
        Dim iParamCount As Integer
        Dim iSIVCount As Integer
        Dim sReportData(,) As String
        Dim sColHeads() As String
        Dim iDS As Integer
        Dim iSubItem As Integer
        Dim bIsMyString As Boolean
        Dim sColVal As String
        Dim iColVal As Integer
        Dim bIsMyInteger As Boolean
        Dim colMyInteger As Collection

        ReadReportData = 0
        'Find iRows And iColumns of database before declaring the array
        With objPropPage
            iParamCount = .ParameterCount
            iSIVCount = .SubItemText.Count
        End With
        ' Pivoting swaps the axes. Example: 3 parameters and 5 sub items give a 4 x 6 table when
        ' not pivoted and a 6 x 4 table when pivoted. The extra row and column hold headings, and
        ' index 0 in both dimensions stays empty.
        If objPropPage.Pivoted Then
            iRows = iSIVCount + 1
            iColumns = iParamCount + 1
        Else
            iRows = iParamCount + 1
            iColumns = iSIVCount + 1
        End If
        'Now Dimension the arrays.
        ReDim sReportData(iRows, iColumns)
        ' sColHeads(1) is the page caption. Entries 2 to iSIVCount + 1 are the sub item captions,
        ' taken from SubItemText items 1 to iSIVCount.
        ReDim sColHeads(iSIVCount + 1)

        'Get each column head
        For iSubItem = 1 To iSIVCount + 1
            If iSubItem = 1 Then
                ' This uses the module-level ppCurrent, not objPropPage. The caller must point
                ' ppCurrent at the same page before calling, which DisplayReport does.
                sColHeads(iSubItem) = ppCurrent.Text
            Else
                sColHeads(iSubItem) = objPropPage.SubItemText.Item(iSubItem - 1).Value
            End If
        Next

        'set up the secure columns
        colMyInteger = Nothing
        ' A new collection is made for each page, so secure column numbers found on an earlier
        ' page never carry over. It is filled while the heading row is built and read for every
        ' later row, which is why row 1 must be processed first.
        colMyInteger = New Collection
        ' Pivoted layout: sub item captions run down column 1 and parameter names run across row
        ' 1. Cell (r, c) is data object r - 1 of parameter c - 1. The code reads items 1 to Count
        ' of these collections, hence the minus one.
        If objPropPage.Pivoted Then
            For iDS = 1 To iRows
                For iSubItem = 1 To iColumns
                    If iSubItem = 1 Then
                        ' Column 1 gets sColHeads(iDS), so row 1 shows the page caption and rows 2
                        ' onward show the sub item captions. This fits because iRows is iSIVCount
                        ' + 1 in this layout.
                        sReportData(iDS, iSubItem) = sColHeads(iDS)
                    Else
                        If iDS = 1 Then
                            ' In the pivoted layout the heading row holds the trimmed parameter
                            ' names, so the secure columns are chosen by parameter name.
                            sReportData(iDS, iSubItem) = Trim(objPropPage.PEGParameters.Item(iSubItem - 1).Text)
                            'Read secure columns name into colMyInteger, so we can set asterix
                            For Each sColVal In gsListColName
                                ' The header cell must equal an entry of gsListColName exactly, as
                                ' a whole string. gsListColName must be set before this runs,
                                ' because For Each over Nothing raises and sends the page to the
                                ' error handler. A name listed twice adds the column twice, which
                                ' does no harm because the lookup below only tests whether the
                                ' column is present.
                                If sReportData(iDS, iSubItem) = sColVal Then
                                    bIsMyString = True
                                    colMyInteger.Add(iSubItem)
                                End If
                            Next
                        Else
                            bIsMyString = False
                            For Each iColVal In colMyInteger
                                If iColVal = iSubItem Then
                                    bIsMyString = True
                                    Exit For
                                End If
                            Next
                            ' A value is masked only when its column header matched and
                            ' gbSecPasscode is set. Otherwise the display value is copied
                            ' unchanged. Masking keeps the length, so a four-digit code prints as
                            ' ****.
                            If bIsMyString And gbSecPasscode Then
                                sReportData(iDS, iSubItem) = CreateAsterix(objPropPage.PEGParameters.Item(iSubItem - 1).DSObjects.Item(iDS - 1).DisplayValue)
                            Else
                                sReportData(iDS, iSubItem) = objPropPage.PEGParameters.Item(iSubItem - 1).DSObjects.Item(iDS - 1).DisplayValue
                            End If
                        End If
                    End If
                Next iSubItem
            Next iDS
        Else
            ' Not pivoted: trimmed parameter names run down column 1 and sub item captions run
            ' across row 1. Cell (r, c) is data object c - 1 of parameter r - 1.
            For iDS = 1 To iRows
                For iSubItem = 1 To iColumns
                    If iSubItem = 1 Then
                        If iDS = 1 Then
                            sReportData(iDS, iSubItem) = sColHeads(iSubItem)
                        Else
                            sReportData(iDS, iSubItem) = Trim(objPropPage.PEGParameters.Item(iDS - 1).Text)
                        End If
                    Else
                        If iDS = 1 Then
                            sReportData(iDS, iSubItem) = sColHeads(iSubItem)
                            'Read secure columns name into colMyInteger, so we can set asterix
                            For Each sColVal In gsListColName
                                ' In this layout the heading row holds sub item captions, so the
                                ' secure columns are chosen by sub item caption, not by parameter.
                                If sReportData(iDS, iSubItem) = sColVal Then
                                    bIsMyString = True
                                    colMyInteger.Add(iSubItem)
                                End If
                            Next
                        Else
                            bIsMyString = False
                            For Each iColVal In colMyInteger
                                If iColVal = iSubItem Then
                                    bIsMyString = True
                                    Exit For
                                End If
                            Next
                            If bIsMyString And gbSecPasscode Then
                                sReportData(iDS, iSubItem) = CreateAsterix(objPropPage.PEGParameters.Item(iDS - 1).DSObjects.Item(iSubItem - 1).DisplayValue)
                            Else
                                sReportData(iDS, iSubItem) = objPropPage.PEGParameters.Item(iDS - 1).DSObjects.Item(iSubItem - 1).DisplayValue
                            End If
                        End If
                    End If
                Next iSubItem
            Next iDS
        End If

        'set secure passcode
        If gbSecPasscode Then
            ' This is a second masking rule that does not depend on gsListColName. When the table
            ' has a fourth row and the label in its column 1 is one of the RFID token password
            ' labels listed below, the value in column 2 of that row is masked. UBound gives the
            ' row bound here, so tables with three rows or fewer are skipped. Only these exact
            ' strings match, and only row 4 is checked.
            If UBound(sReportData) > 3 Then
                Select Case sReportData(4, 1)
                    Case "RFID Token Password", "Code des jetons RFID", _
                    "Password chiave RFID", "Contraseña del testigo de identificación de radiofrecuencia (RFID)", "RFID-kodbrickans lösenord" _
                    , "RFID-Schlüssel Pincode", "RFID-brikkepassord", "PIN-code proximity badge", "Пароль беспроводной идентификации карты доступа"
                        sReportData(4, 2) = CreateAsterix(sReportData(4, 2))
                    Case Else
                        'Omit
                End Select
            End If

        End If

        ' The table is added only after it is complete, so a failure on this page stores nothing
        ' under its key. A second page with the same ID makes Add raise on the duplicate key.
        colData.Add(sReportData, CStr(objPropPage.ID))

ExitHandler:
        Exit Function
ErrorHandler:
        ReadReportData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadReportData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume
    End Function

    ''' <summary>
    ''' Returns one * for each character of sInput, so the mask shows the length but not the
    ''' content. Empty input gives an empty string, because the loop runs from 0 to -1 and never
    ''' executes.
    ''' </summary>
    Private Function CreateAsterix(ByVal sInput As String) As String
        '---------------------------------------------------------------
        'Purpose of this function is to create asterix to replace the user entered
        '   data
        'Parameters:    sInput - string to be replaced
        'Returns:       string of asterix as long as sInput, "" on error
        '--------------------------------------------------------------

        Dim iNum As Integer, i As Integer
        Dim sString As String

        On Error GoTo ErrorHandler

        iNum = Len(sInput) - 1
        sString = ""
        For i = 0 To iNum
            sString = sString & "*"
        Next i

        CreateAsterix = sString

ExitHandler:
        On Error Resume Next

        Exit Function

ErrorHandler:
        CreateAsterix = ""

        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Output layout: row 1 holds the four parameter captions, and below each caption come the
    ''' dates whose flag is set, in day order. Shorter columns leave their lower cells unset.
    ''' Example: 3 days in parameter 1 and 10 in parameter 2 give rows 1 to 11, and rows 5 to 11 of
    ''' column 1 stay empty.
    ''' </summary>
    Private Function ReadHolidayIndexData(ByRef objPropPage As PEGDLL.clsPropertyPage, ByRef colData As Collection) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the holiday/index data from
        '               the given property page and puts it into an array
        '               for display.
        'PARAMETERS:
        '               objPropPage - PropertyPage object holding current page.
        '               colData -     collection to hold the array when completed.
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'Use days of the year numbers from HolidayIndexDay field which = 1 through 366

        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer

        Dim iPPCount As Integer, iParamCount As Integer, iIndexPPIdx As Integer
        Dim iDay As Short, iParam As Short, iMaxDays As Short
        Dim sDatasetData(,) As String
        ' Index 0 is never used. Slots 1 to 4 match the parameter numbers read below.
        Dim colHoliday(4) As Collection
        Dim v As Object

        ReadHolidayIndexData = 0
        'Initialize iDay collection
        For iParam = 1 To 4
            colHoliday(iParam) = New Collection
        Next iParam
        ' Get the subset of day numbers which are set for this holiday or indexx
        For iParam = 1 To 4
            ' Each of parameters 1 to 4 must hold, in data object 1, an indexable value with at
            ' least 366 entries, where entry 0 is day 1. A shorter value raises, and the whole
            ' page fails.
            v = objPropPage.PEGParameters.Item(iParam).DSObjects.Item(1).Value
            For iDay = 1 To 366
                ' CStr of a Boolean True is "True", so both a Boolean and that literal text count
                ' as set. Any other value counts as not set.
                If CStr(v(iDay - 1)) = "True" Then
                    colHoliday(iParam).Add(iDay)
                End If
            Next iDay
        Next iParam

        'Find iMaxDays for coverting into the array
        iMaxDays = 0
        ' The array height follows the longest list. When no day is set at all, only the caption
        ' row is produced.
        For iParam = 1 To 4
            If colHoliday(iParam).Count > iMaxDays Then
                iMaxDays = colHoliday(iParam).Count
            End If
        Next iParam

        'Convert to an array of dates, use the parameter hd as column header
        ReDim sDatasetData(iMaxDays + 1, 4)

        'Put the dates into the array
        For iParam = 1 To 4
            sDatasetData(1, iParam) = objPropPage.PEGParameters.Item(iParam).Text
            For iDay = 1 To colHoliday(iParam).Count
                ' DayOfYearToMonthDay counts February as 29 days. Day 60 therefore prints as
                ' February 29 and day 61 as March 1, in every year.
                sDatasetData(iDay + 1, iParam) = DayOfYearToMonthDay(CShort(colHoliday(iParam).Item(iDay)))
            Next iDay
        Next iParam
        ' The array is added only after it is complete, under the page ID, so on failure nothing
        ' is stored for this page.
        colData.Add(sDatasetData, CStr(objPropPage.ID))
ExitHandler:
        On Error Resume Next
        For iParam = 1 To 4
            colHoliday(iParam) = Nothing
        Next iParam

        Exit Function
ErrorHandler:
        ReadHolidayIndexData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadHolidayIndexData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Builds a RecordCount x 2 array. Column 1 holds the note header for type 1 and is blank for
    ''' the other types, and column 2 holds the memo. Index 0 in both dimensions is unused. Types 2
    ''' and 3 also set gDisplayAccountInfo, while type 1 leaves it as it was.
    ''' </summary>
    Private Function ReadNoteData(ByRef iNoteType As Short, ByRef colData As Collection, ByRef sDataKey As String) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the note data into an array,
        '               properly sized to hold the data.
        'PARAMETERS:    iNoteType - the type of note to read.
        '               colData -   The collection that will hold the array with the data.
        '               sDataKey -  collection item key.
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim msSQL As String
        Dim sDataArray(-1, 2) As String
        Dim rs As DAO.Recordset
        Dim iRow As Short
        Dim db As DAO.Database

        On Error GoTo ErrorHandler

        ReadNoteData = 0

        Select Case iNoteType
            Case 3
                ' Type 3 is not filtered by PanelGUID, so every type 3 note in PANELNOTES is read
                ' whatever the current account is.
                msSQL = "SELECT Memo FROM PANELNOTES WHERE NoteTypeID = " & iNoteType
                gDisplayAccountInfo = False
            Case 2
                ' Single quotes in the GUID are doubled so the value stays inside the SQL string
                ' literal.
                msSQL = "SELECT * FROM PANELNOTES WHERE NoteTypeID = " & iNoteType & " AND PanelGUID = '" & _
                        Replace(gAcctInfo.PanelGUID, "'", "''") & "' ORDER BY NoteHeader"
                gDisplayAccountInfo = True
            ' Besides the empty-memo filter, rows with a Null memo are excluded as well, because a
            ' comparison with Null is never true in SQL.
            Case 1
                'Error does not show up in this datasheet, don't show "Memo" = {Blank}
                msSQL = "SELECT * FROM PANELNOTES WHERE NoteTypeID = " & iNoteType & " AND PanelGUID = '" & _
                        Replace(gAcctInfo.PanelGUID, "'", "''") & "' AND Memo <> '' ORDER BY NoteHeader"
        End Select

        'Open DB access
        lRetVal = OpenSecureDB("PANELNOTES", db, False)
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6601)
        End If

        lRetVal = gDbObj.CreateDynaWise(db, rs, msSQL, 2, "Reporter", 4)
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6602)
        End If

        ' With no rows the empty array (no rows, upper bound -1) is stored under sDataKey.
        If rs.RecordCount > 0 Then
            'Get the number of records
            rs.MoveLast(0) 'fire off the movelast
            ReDim sDataArray(rs.RecordCount, 2)
            ' Rows are written from index 1 in query order, which is NoteHeader order for types 1
            ' and 2.
            rs.MoveFirst()
            iRow = 1
            Do While Not rs.EOF()
                Select Case iNoteType
                    Case 3
                        sDataArray(iRow, 1) = ""
                        sDataArray(iRow, 2) = rs.Fields("Memo").Value
                    Case 2
                        sDataArray(iRow, 1) = ""
                        sDataArray(iRow, 2) = rs.Fields("Memo").Value
                    Case 1
                        sDataArray(iRow, 1) = rs.Fields("NoteHeader").Value
                        sDataArray(iRow, 2) = rs.Fields("Memo").Value
                End Select
                rs.MoveNext()
                iRow = iRow + 1
            Loop
        End If

        ' Add raises if sDataKey is already present in colData, which sends the function to its
        ' error handler.
        colData.Add(sDataArray, sDataKey)

ExitHandler:
        ' rs or db is still Nothing when the failure came before it was opened. Errors while
        ' closing are ignored.
        On Error Resume Next

        rs.Close()
        db.Close()
        rs = Nothing
        db = Nothing

        Exit Function
ErrorHandler:
        ReadNoteData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadNoteData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Fills a fixed table of output function captions: nine screens of 16 cells each. Column 3
    ''' holds the caption. Columns 1 and 2 hold the zero-based screen and cell position, or repeat
    ''' the caption for filler and blank cells.
    ''' </summary>
    Private Function ReadOFData(ByRef colData As Collection, ByRef sDataKey As String) As Integer
        '----------------------------------------------------
        'Purpose of this function is to populate an array with the O/F data
        'Parameters:        colData - collection to hold the array
        '                   sDataKey - collection item key
        'Returns:           0 - success
        '                   otherwise error code
        '------------------------------------------------------
        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer

        Dim iParamNum As Integer, iSubItemNum As Integer, iID As Integer
        Dim iRow As Short, iParam As Short, iSubItem As Short
        Dim sDatasetData(,) As String
        ' Nine screens, indexes 0 to 8. Values 1 to 33 are keys resolved per panel family by
        ' ReportText_OFTypes. Values from 1100 up are ReportText IDs, except where a family maps
        ' them elsewhere. 1254 gives the No Entry text and 1255 gives an empty cell.
        Dim sORFParams(8) As Object  'Number of screen
        Dim sORFCaption As String

        ReadOFData = 0

        'Populate the array of IDs for each screen
        'Screen 1
        sORFParams(0) = New Object() {1101, 1, 2, 1106, 1107, 1108, 1109, 1110, 1111, 1112, 3, 4, 1117, 1118, 1119, 1120}
        'Screen 2
        sORFParams(1) = New Object() {1121, 1122, 5, 6, 1127, 1128, 1129, 1130, 7, 8, 9, 1136, 1137, 1138, 1139, 1140}
        'Screen 3
        sORFParams(2) = New Object() {1141, 1142, 10, 11, 12, 13, 1148, 1149, 1150, 1151, 1152, 14, 15, 16, 1158, 1159}
        'Screen 4
        sORFParams(3) = New Object() {1160, 17, 1254, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 18}
        'Screen 5
        sORFParams(4) = New Object() {19, 20, 1254, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 21}
        'Screen 6
        sORFParams(5) = New Object() {22, 23, 1254, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 24}
        'Screen 7
        sORFParams(6) = New Object() {25, 26, 1254, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 27}
        'Screen 8
        sORFParams(7) = New Object() {28, 1254, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 1255, 29}
        'Screen 9
        sORFParams(8) = New Object() {30, 1189, 31, 1192, 32, 33, 1195, 1196, 1197, 1198, 1199, 1200, 1201, 1202, 1203, 1211}

        ' The row count is the sum of the entries over all screens. Nine screens of 16 give 144,
        ' so rows 1 to 144 are used and row 0 stays empty.
        iRow = 0
        For iParam = 0 To UBound(sORFParams)
            iRow = iRow + UBound(sORFParams(iParam)) + 1
        Next iParam
        'UBound() function counts from 0, not 1, therefore, iRow is one greater than max number
        ReDim sDatasetData(iRow, 3)

        'Get the caption for each ID on the OF-1 screen and put the strings into sDatasetData(,)
        iRow = 1
        For iParam = 0 To UBound(sORFParams)
            For iSubItem = 0 To UBound(sORFParams(iParam))
                ' The Object array is indexed late-bound, and the element is converted to Integer
                ' on assignment.
                iID = sORFParams(iParam)(iSubItem)
                sORFCaption = ReportText_OFTypes(iID)
                sDatasetData(iRow, 3) = sORFCaption
                ' Filler IDs 1254 and 1255, and any ID whose caption comes back empty, put the
                ' caption in all three columns instead of a position, so they carry no screen
                ' coordinates.
                If iID = 1254 Or iID = 1255 Or sORFCaption = "" Then
                    sDatasetData(iRow, 1) = sORFCaption
                    sDatasetData(iRow, 2) = sORFCaption
                Else
                    ' Positions are zero-based. Example: the third cell of screen 2 is written as
                    ' 1 and 2.
                    sDatasetData(iRow, 1) = CStr(iParam)
                    sDatasetData(iRow, 2) = CStr(iSubItem)
                End If
                iRow = iRow + 1
            Next iSubItem
        Next iParam

        colData.Add(sDatasetData, sDataKey)

ExitHandler:
        On Error Resume Next

        Exit Function
ErrorHandler:
        ReadOFData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadOFData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Builds a two-column legend with the zero-based index in column 1 and the caption in column
    ''' 2. Row 1 holds the headings. Which IDs are listed depends on the panel type.
    ''' </summary>
    Private Function ReadZonePointTypesData(ByRef colData As Collection, ByRef sDataKey As String) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the ZonePointTypeData from
        '               the screens for the SIDs 1301 - 1317 into an
        '               arry for report presentation.
        '
        'PARAMETERS:
        '
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim sZonePtTypeParams As Object
        Dim sZPTData(,) As String
        Dim iType As Short, iNum As Short
        Dim iTemp As Integer
        Dim sZPTText As String


        ReadZonePointTypesData = 0
        'get the iD numbers into an array
        Select Case gAcctInfo.PanelTypeID
            ' Panel types 31, 25 and 30 start with ID 1320 instead of 1301. The second group also
            ' appends 1321, giving 16 entries instead of 15.
            Case 31, 25, 30
                sZonePtTypeParams = New Object() {1320, 1302, 1303, 1, 1306, 1307, 1308, 1309, 1310, 2, 1313, 1314, 1315, 1316, 1317}
            Case 32, 33, 35, 36, 40, 34, 41, 42, 43, 55, 44, 45, 46, 54, 47, 52
                sZonePtTypeParams = New Object() {1320, 1302, 1303, 1, 1306, 1307, 1308, 1309, 1310, 2, 1313, 1314, 1315, 1316, 1317, 1321}
            Case Else
                sZonePtTypeParams = New Object() {1301, 1302, 1303, 1, 1306, 1307, 1308, 1309, 1310, 2, 1313, 1314, 1315, 1316, 1317}
        End Select

        'Set up the sCol array
        ReDim sZPTData(UBound(sZonePtTypeParams) + 2, 2)
        ' The ReDim above gives UBound + 2 rows: row 1 for the headings, then one row per ID from
        ' row 2. Example: 15 IDs give UBound 14 and rows 1 to 16.
        iNum = 1
        ' Key 3 is resolved per family by ReportText_ZonePointTypes, while 1353 is a plain
        ' ReportText ID.
        sZPTData(iNum, 1) = ReportText_ZonePointTypes(3)
        sZPTData(iNum, 2) = ReportText(1353)
        iNum = iNum + 1
        For iType = 0 To UBound(sZonePtTypeParams)
            ' Values 1 and 2 in the list are family keys for ReportText_ZonePointTypes. The 13xx
            ' values go to ReportText unchanged.
            iTemp = CInt(sZonePtTypeParams(iType))
            sZPTText = ReportText_ZonePointTypes(iTemp)
            sZPTData(iNum, 2) = sZPTText
            ' Every entry gets its index, including any whose caption is empty.
            sZPTData(iNum, 1) = CStr(iType)
            iNum = iNum + 1 'increment the slot counter
        Next iType

        colData.Add(sZPTData, sDataKey)
ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ReadZonePointTypesData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadZonePointTypesData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Same layout as ReadZonePointTypesData. The 16 IDs give rows 1 to 17, with the headings in
    ''' row 1.
    ''' </summary>
    Private Function ReadKeyswitchOptionsData(ByRef colData As Collection, ByRef sDataKey As String) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the KeyswitchOptions data from
        '               the screens into an
        '               arry for report presentation.
        '
        'PARAMETERS:
        '
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim sKeyswitchOptionParams As Object
        Dim sColParams(,) As String
        Dim iType As Short, iNum As Short
        Dim iTemp As Integer
        Dim sColText As String

        ReadKeyswitchOptionsData = 0
        'get the iD numbers into an array
        sKeyswitchOptionParams = New Object() {1401, 1402, 1403, 1454, 1, 2, 3, 1454, 1410, 1411, 1412, _
                                                1454, 4, 5, 6, 1419}
        'Set up the sCol array
        ReDim sColParams(UBound(sKeyswitchOptionParams) + 2, 2)
        ' Values 1 to 7 and 1419 are family keys for ReportText_KeyswitchOptions. 1454 yields an
        ' empty caption and marks a cell that is not configurable.
        iNum = 1
        ' In the heading, 1451 is a plain ReportText ID and 7 is a family key.
        sColParams(iNum, 1) = ReportText(1451)
        sColParams(iNum, 2) = ReportText_KeyswitchOptions(7)

        iNum = iNum + 1
        For iType = 0 To UBound(sKeyswitchOptionParams)
            iTemp = CInt(sKeyswitchOptionParams(iType))
            sColText = ReportText_KeyswitchOptions(iTemp)
            sColParams(iNum, 2) = sColText
            ' Cells with an empty caption also get an empty index, so they print blank. 1419 ends
            ' up empty only for families that map it to 1454. pfUK7240 and pfINT7240 keep its own
            ' text and give it an index.
            If iTemp = 1255 Or sColText = "" Then
                sColParams(iNum, 1) = sColText
            Else
                sColParams(iNum, 1) = CStr(iType)
            End If
            iNum = iNum + 1 'increment the slot counter
        Next iType

        colData.Add(sColParams, sDataKey)
ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ReadKeyswitchOptionsData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadKeyswitchOptionsData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Six fixed options give rows 1 to 7. Row 1 holds the headings from 1551 and 1552, then each
    ''' option gets one row with its zero-based index.
    ''' </summary>
    Private Function ReadAlarmRestoralOptionsData(ByRef colData As Collection, ByRef sDataKey As String) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function reads the AlarmRestoralOptions data from
        '               the screens into an
        '               arry for report presentation.
        '
        'PARAMETERS:
        '
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim sAROptionParams As Object
        Dim sOptionCol(,) As String
        Dim iType As Short, iNum As Short
        Dim iTemp As Integer
        Dim sOptionText As String

        ReadAlarmRestoralOptionsData = 0
        'get the iD numbers into an array
        sAROptionParams = New Object() {1501, 1502, 1503, 1504, 1505, 1506}
        'Set up the sCol array
        ReDim sOptionCol(UBound(sAROptionParams) + 2, 2)
        iNum = 1
        sOptionCol(iNum, 1) = ReportText(1551)
        sOptionCol(iNum, 2) = ReportText(1552)
        iNum = iNum + 1
        For iType = 0 To UBound(sAROptionParams)
            iTemp = CInt(sAROptionParams(iType))
            ' These IDs go straight to ReportText, so the text does not change with the panel
            ' family.
            sOptionText = ReportText(iTemp)
            sOptionCol(iNum, 2) = sOptionText
            sOptionCol(iNum, 1) = CStr(iType)
            iNum = iNum + 1 'increment the slot counter
        Next iType

        colData.Add(sOptionCol, sDataKey)
ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ReadAlarmRestoralOptionsData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadAlarmRestoralOptionsData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Stores a 2 x 2 array in which only cell (1, 1) is set. The text depends only on the panel
    ''' family, not on which of the two legend keys asked for it. pfSelneren6412 gets 1601, the four
    ''' 7240 families get 1602, and any other family gets an empty string.
    ''' </summary>
    Private Function ReadSeeLegendData(ByRef colData As Collection, ByRef sDataKey As String) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function puts either "See Legend 1" or "See Legend 2" in the
        '               parameter validation cell, and no data is placed in the datasheet.
        'PARAMETERS:
        '               colData -       pointer to colReport or colGrid
        '               sDataKey -      collection item key.
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim lRetVal As Integer, lStartTime As Integer
        Dim sData(1, 1) As String
        Dim sHeader As String

        ReadSeeLegendData = 0
        Select Case gAcctInfo.Family
            Case modGlobals.PanelFamilies.pfSelneren6412
                sHeader = ReportText(1601)
            Case modGlobals.PanelFamilies.pfDS7240
                sHeader = ReportText(1602)
            Case modGlobals.PanelFamilies.pfTeltavio7240
                sHeader = ReportText(1602)
            Case modGlobals.PanelFamilies.pfUK7240
                sHeader = ReportText(1602)
            Case modGlobals.PanelFamilies.pfINT7240
                sHeader = ReportText(1602)
            Case Else
                sHeader = ""
        End Select
        sData(1, 1) = sHeader
        colData.Add(sData, sDataKey)
ExitHandler:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ReadSeeLegendData = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ReadSeeLegendData()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume

    End Function

    ''' <summary>
    ''' Maps a report text ID to a localized string from modLocalize. An ID without a case returns
    ''' the default text 10353 and raises no error. 1255 and 1454 return an empty string, which
    ''' callers treat as a blank cell.
    ''' </summary>
    Function ReportText(ByRef lID As Integer) As String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function returns replacement strings
        '               for some specific components of the report.
        'PARAMETERS:
        '               lID -         MultiString ID number
        '
        'RETURNS:       String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++

        Select Case lID
            Case 1 : ReportText = modLocalize.GetMultiString(10001) 'Configuration
            Case 2 : ReportText = modLocalize.GetMultiString(10002) 'Account Number
            Case 3 : ReportText = modLocalize.GetMultiString(10003) 'Installed By
            Case 4 : ReportText = modLocalize.GetMultiString(10004) 'Installation Date
            Case 5 : ReportText = modLocalize.GetMultiString(10005) 'Account Name
            Case 6 : ReportText = modLocalize.GetMultiString(10006) 'Address
            Case 7 : ReportText = modLocalize.GetMultiString(10007) 'Operating Frequency
            Case 8 : ReportText = modLocalize.GetMultiString(10008) 'Industry Canada ID
            Case 9 : ReportText = modLocalize.GetMultiString(10009) 'Last Maintenance
            Case 10 : ReportText = modLocalize.GetMultiString(10010) 'Next Maintenance
            Case 11 : ReportText = modLocalize.GetMultiString(10011) 'Site Contact
            Case 12 : ReportText = modLocalize.GetMultiString(10012) 'Site Phone
            Case 13 : ReportText = modLocalize.GetMultiString(10013) 'Servicing Dealer
            Case 14 : ReportText = modLocalize.GetMultiString(10014) 'Dealer Code
            Case 15 : ReportText = modLocalize.GetMultiString(10015) 'Dealer Name
            Case 16 : ReportText = modLocalize.GetMultiString(10016) 'Dealer Phone
            Case 17 : ReportText = modLocalize.GetMultiString(10017) 'UES Version
            Case 18 : ReportText = modLocalize.GetMultiString(10018) 'Device
            Case 19 : ReportText = modLocalize.GetMultiString(10019) 'Maintenance
            Case 20 : ReportText = modLocalize.GetMultiString(10020) 'Advanced
            Case 21 : ReportText = modLocalize.GetMultiString(10021) 'Programmable Key
            Case 22 : ReportText = modLocalize.GetMultiString(10022) 'Exit Duress Delay
            Case 23 : ReportText = modLocalize.GetMultiString(10023) 'Duress Code
            Case 24 : ReportText = modLocalize.GetMultiString(10024) 'Comm Failure Delay
            Case 25 : ReportText = modLocalize.GetMultiString(10025) 'Transmitter Type
            Case 26 : ReportText = modLocalize.GetMultiString(10026) 'Receiver Type
            Case 27 : ReportText = modLocalize.GetMultiString(10027) 'Download Logger
            Case 28 : ReportText = modLocalize.GetMultiString(10028) 'Modem Type
            Case 29 : ReportText = modLocalize.GetMultiString(10029) 'Printer Type
            Case 30 : ReportText = modLocalize.GetMultiString(10030) 'Buzzer Type
            Case 31 : ReportText = modLocalize.GetMultiString(10031) 'Protection Mode
            Case 32 : ReportText = modLocalize.GetMultiString(10032) 'Current User Type
            Case 33 : ReportText = modLocalize.GetMultiString(10033) 'ROM Version
            Case 34 : ReportText = modLocalize.GetMultiString(10034) 'Device Menu Banking
            Case 35 : ReportText = modLocalize.GetMultiString(10035) 'ID comparison interval
            Case 36 : ReportText = modLocalize.GetMultiString(10036) 'Radio Database version
            Case 37 : ReportText = modLocalize.GetMultiString(10037) 'RISC EEPROM Version
            Case 38 : ReportText = modLocalize.GetMultiString(10038) 'PIF Version
            Case 39 : ReportText = modLocalize.GetMultiString(10039) 'PIC Version
            Case 40 : ReportText = modLocalize.GetMultiString(10040) 'Reset Time
            Case 41 : ReportText = modLocalize.GetMultiString(10041) 'Single Button Arm Delay
            Case 42 : ReportText = modLocalize.GetMultiString(10042) 'Restart Delay after Priority Alarms
            Case 43 : ReportText = modLocalize.GetMultiString(10043) 'Serial Port Parity
            Case 44 : ReportText = modLocalize.GetMultiString(10044) 'Manager User Password
            Case 45 : ReportText = modLocalize.GetMultiString(10045) 'Prompt User for Code on Bypass
            Case 46 : ReportText = modLocalize.GetMultiString(10046) 'Allow Guest User to Disarm Immediately
            Case 47 : ReportText = modLocalize.GetMultiString(10047) 'Timed Rearm Replacement Interval
            Case 48 : ReportText = modLocalize.GetMultiString(10048) 'Overdue Check-In Grace Period
            Case 49 : ReportText = modLocalize.GetMultiString(10049) 'Restrict Users to Level of Activated Switch
            Case 50 : ReportText = modLocalize.GetMultiString(10050) 'Dealer Reset of Manager Code
            Case 51 : ReportText = modLocalize.GetMultiString(10051) 'Bypass Display Order
            Case 52 : ReportText = modLocalize.GetMultiString(10052) 'Maint Requires ALS Key
            Case 53 : ReportText = modLocalize.GetMultiString(10053) 'Panel Alarm Threshold
            Case 54 : ReportText = modLocalize.GetMultiString(10054) '% Signifies Low
            Case 55 : ReportText = modLocalize.GetMultiString(10055) 'UL Status
            Case 56 : ReportText = modLocalize.GetMultiString(10056) 'Add Device Bypass
            Case 57 : ReportText = modLocalize.GetMultiString(10057) 'Abort Current Tour
            Case 58 : ReportText = modLocalize.GetMultiString(10058) 'Local Keypad Message
            Case 59 : ReportText = modLocalize.GetMultiString(10059) 'Show Zones Only
            Case 60 : ReportText = modLocalize.GetMultiString(10060) 'Walk-Mode Activation
            Case 61 : ReportText = modLocalize.GetMultiString(10061) 'Device Type
            Case 62 : ReportText = modLocalize.GetMultiString(10062) 'Detector Model
            Case 63 : ReportText = modLocalize.GetMultiString(10063) 'Detector Type
            Case 64 : ReportText = modLocalize.GetMultiString(10064) 'Zone Type
            Case 65 : ReportText = modLocalize.GetMultiString(10065) 'Zone City
            Case 66 : ReportText = modLocalize.GetMultiString(10066) 'Verification Time
            Case 67 : ReportText = modLocalize.GetMultiString(10067) 'Supervise
            Case 68 : ReportText = modLocalize.GetMultiString(10068) 'Supervisory on Restoral
            Case 69 : ReportText = modLocalize.GetMultiString(10069) 'Latching
            Case 70 : ReportText = modLocalize.GetMultiString(10070) 'Entry Delay
            Case 71 : ReportText = modLocalize.GetMultiString(10071) 'Uninhibited
            Case 72 : ReportText = modLocalize.GetMultiString(10072) 'Disarm-Only
            Case 73 : ReportText = modLocalize.GetMultiString(10073) 'Hotzone
            Case 74 : ReportText = modLocalize.GetMultiString(10074) 'Chime
            Case 530 : ReportText = modLocalize.GetMultiString(10530) 'PIN Input Mode
            Case 531 : ReportText = modLocalize.GetMultiString(10531) 'CAMA
            Case 75 : ReportText = modLocalize.GetMultiString(10075) 'Enable Irritation Alarm
            Case 76 : ReportText = modLocalize.GetMultiString(10076) 'Irritation Alarm Count
            Case 77 : ReportText = modLocalize.GetMultiString(10077) 'Irritation Alarm Time Window
            Case 78 : ReportText = modLocalize.GetMultiString(10078) 'Remote Runner Walk Test
            Case 79 : ReportText = modLocalize.GetMultiString(10079) 'Cross Zoning
            Case 80 : ReportText = modLocalize.GetMultiString(10080) 'Group
            Case 81 : ReportText = modLocalize.GetMultiString(10081) 'Communication
            Case 82 : ReportText = modLocalize.GetMultiString(10082) 'Confirm Alarms
            Case 83 : ReportText = modLocalize.GetMultiString(10083) 'Soak Test
            Case 84 : ReportText = modLocalize.GetMultiString(10084) 'Swinger Shutdown
            Case 85 : ReportText = modLocalize.GetMultiString(10085) 'Swinger Shutdown Count
            Case 86 : ReportText = modLocalize.GetMultiString(10086) 'Swinger Shutdown Time Window
            Case 87 : ReportText = modLocalize.GetMultiString(10087) 'Chime On Type
            Case 88 : ReportText = modLocalize.GetMultiString(10088) 'Code Required
            Case 89 : ReportText = modLocalize.GetMultiString(10089) 'SIA Device Event
            Case 90 : ReportText = modLocalize.GetMultiString(10090) 'Alternate Zone Name
            Case 91 : ReportText = modLocalize.GetMultiString(10091) 'Manager Code
            Case 92 : ReportText = modLocalize.GetMultiString(10092) 'Silent Alarm Code
            Case 93 : ReportText = modLocalize.GetMultiString(10093) 'Standard Code
            Case 94 : ReportText = modLocalize.GetMultiString(10094) 'Engineer Code
            Case 95 : ReportText = modLocalize.GetMultiString(10095) 'Add User Code
            Case 96 : ReportText = modLocalize.GetMultiString(10096) 'RFID Code
            Case 97 : ReportText = modLocalize.GetMultiString(10097) 'Fire Module FIRE and EVAC Temporal Pattern Capability
            Case 98 : ReportText = modLocalize.GetMultiString(10098) 'Alarm Bell
            Case 99 : ReportText = modLocalize.GetMultiString(10099) 'Maximum Number of Remote Keypads
            Case 100 : ReportText = modLocalize.GetMultiString(10100) 'Maximum Number of Wireless Zones
            Case 101 : ReportText = modLocalize.GetMultiString(10101) 'Maximum Number of Wireless Points
            Case 102 : ReportText = modLocalize.GetMultiString(10102) 'Maximum Number of Wireless Output Devices
            Case 103 : ReportText = modLocalize.GetMultiString(10103) 'Fire Detection Zone Type Access
            Case 104 : ReportText = modLocalize.GetMultiString(10104) 'Fire Supervision
            Case 105 : ReportText = modLocalize.GetMultiString(10105) 'Test Switch Type
            Case 106 : ReportText = modLocalize.GetMultiString(10106) 'Maximum Number of Wireless Points per Test Switch
            Case 107 : ReportText = modLocalize.GetMultiString(10107) 'Maximum Number of Wireless Detectors per Test Switch
            Case 108 : ReportText = modLocalize.GetMultiString(10108) 'PC(TM) Access
            Case 109 : ReportText = modLocalize.GetMultiString(10109) 'PC(TM) Access Level
            Case 110 : ReportText = modLocalize.GetMultiString(10110) 'Digital Communicator 1 Priority
            Case 111 : ReportText = modLocalize.GetMultiString(10111) 'Reporting Code Format
            Case 112 : ReportText = modLocalize.GetMultiString(10112) 'Account Code 1
            Case 113 : ReportText = modLocalize.GetMultiString(10113) 'Contact ID Code Format
            Case 114 : ReportText = modLocalize.GetMultiString(10114) 'Modem 1
            Case 115 : ReportText = modLocalize.GetMultiString(10115) 'Contact ID Telephone Number Type 1
            Case 116 : ReportText = modLocalize.GetMultiString(10116) 'SIA Telephone Number Type 1
            Case 117 : ReportText = modLocalize.GetMultiString(10117) 'Transmission Format 1
            Case 118 : ReportText = modLocalize.GetMultiString(10118) 'Maximum Number of Senior Rover Users
            Case 119 : ReportText = modLocalize.GetMultiString(10119) 'Alarm Output 1 Initiating Device
            Case 120 : ReportText = modLocalize.GetMultiString(10120) 'Alarm Output 1 Activation Type
            Case 121 : ReportText = modLocalize.GetMultiString(10121) 'Alarm Output 1 Confirmation Type
            Case 122 : ReportText = modLocalize.GetMultiString(10122) 'Alarm Output 1 When
            Case 123 : ReportText = modLocalize.GetMultiString(10123) 'Alarm Output 1 Synchronize
            Case 124 : ReportText = modLocalize.GetMultiString(10124) 'Alarm Output 2 Initiating Device
            Case 125 : ReportText = modLocalize.GetMultiString(10125) 'Alarm Output 2 Activation Type
            Case 126 : ReportText = modLocalize.GetMultiString(10126) 'Alarm Output 2 Confirmation Type
            Case 127 : ReportText = modLocalize.GetMultiString(10127) 'Alarm Output 2 When
            Case 128 : ReportText = modLocalize.GetMultiString(10128) 'Alarm Output 2 Synchronize
            Case 129 : ReportText = modLocalize.GetMultiString(10129) 'Temporal 3 Pattern
            Case 130 : ReportText = modLocalize.GetMultiString(10130) 'Temporal 4 Pattern
            Case 131 : ReportText = modLocalize.GetMultiString(10131) 'Disarm
            Case 132 : ReportText = modLocalize.GetMultiString(10132) 'Arm
            Case 133 : ReportText = modLocalize.GetMultiString(10133) 'Triple Outs
            Case 134 : ReportText = modLocalize.GetMultiString(10134) 'Complete Fire Detection
            Case 135 : ReportText = modLocalize.GetMultiString(10135) 'Complete Availability
            Case 136 : ReportText = modLocalize.GetMultiString(10136) 'Complete Security
            Case 137 : ReportText = modLocalize.GetMultiString(10137) 'Partial Fire Detection
            Case 138 : ReportText = modLocalize.GetMultiString(10138) 'Partial Availability
            Case 139 : ReportText = modLocalize.GetMultiString(10139) 'Partial Security
            Case 140 : ReportText = modLocalize.GetMultiString(10140) 'Disabled
            ' Entries 141 to 154 put the English word Secure in front of the localized text, so
            ' only the rest of the text is translated.
            Case 141 : ReportText = "Secure " + modLocalize.GetMultiString(10021) 'Secure Programmable Key
            Case 142 : ReportText = "Secure " + modLocalize.GetMultiString(10022) 'Secure Exit Duress Delay
            Case 143 : ReportText = "Secure " + modLocalize.GetMultiString(10131) 'Secure Disarm
            Case 144 : ReportText = "Secure " + modLocalize.GetMultiString(10132) 'Secure Arm
            Case 145 : ReportText = "Secure " + modLocalize.GetMultiString(10065) 'Protect Zone City
            Case 146 : ReportText = "Secure " + modLocalize.GetMultiString(10066) 'Protect Verification Time
            Case 147 : ReportText = "Secure " + modLocalize.GetMultiString(10678) 'Disable/Enable Backlight
            Case 148 : ReportText = "Secure " + modLocalize.GetMultiString(10679) 'Disable/Enable Fade
            Case 149 : ReportText = "Secure " + modLocalize.GetMultiString(10050) 'Set Dealer Rese of Manager Code
            Case 150 : ReportText = "Secure " + modLocalize.GetMultiString(10050) 'Dealer Reset of Manager Code
            Case 151 : ReportText = "Secure " + modLocalize.GetMultiString(10091) 'Secure Manager Code
            Case 152 : ReportText = "Secure " + modLocalize.GetMultiString(10092) 'Secure Silent Alarm Code
            Case 153 : ReportText = "Secure " + modLocalize.GetMultiString(10079) 'Secure Cross Zone
            Case 154 : ReportText = "Secure " + modLocalize.GetMultiString(10080) 'Secure Zone Group
            Case 500 : ReportText = modLocalize.GetMultiString(10500) 'Custom Text
            Case 501 : ReportText = modLocalize.GetMultiString(10501) 'PIN required to Avtivate Alarm
            Case 502 : ReportText = modLocalize.GetMultiString(10502) 'Crew Alarm Override
            Case 503 : ReportText = modLocalize.GetMultiString(10503) 'Panic Output
            Case 504 : ReportText = modLocalize.GetMultiString(10504) 'Fire Output
            Case 505 : ReportText = modLocalize.GetMultiString(10505) 'Aux Output
            Case 506 : ReportText = modLocalize.GetMultiString(10506) 'Aux Alarm Output
            Case 507 : ReportText = modLocalize.GetMultiString(10507) 'Aux Alarm Function
            Case 508 : ReportText = modLocalize.GetMultiString(10508) 'Response
            Case 509 : ReportText = modLocalize.GetMultiString(10509) 'Location 1
            Case 510 : ReportText = modLocalize.GetMultiString(10510) 'Location 2
            Case 511 : ReportText = modLocalize.GetMultiString(10511) 'Comments
            Case 512 : ReportText = modLocalize.GetMultiString(10512) 'Service Required
            Case 513 : ReportText = modLocalize.GetMultiString(10513) 'Responsible Party
            Case 514 : ReportText = modLocalize.GetMultiString(10514) 'Wiring Type
            Case 515 : ReportText = modLocalize.GetMultiString(10515) 'Device Type 1
            Case 516 : ReportText = modLocalize.GetMultiString(10516) 'Device Type 2
            Case 517 : ReportText = modLocalize.GetMultiString(10517) 'Device Type 3
            Case 518 : ReportText = modLocalize.GetMultiString(10518) 'Device Type 4
            Case 519 : ReportText = modLocalize.GetMultiString(10519) 'Device Type 5
            Case 520 : ReportText = modLocalize.GetMultiString(10520) 'Device Type 6
            Case 521 : ReportText = modLocalize.GetMultiString(10521) 'Zone Type 1
            Case 522 : ReportText = modLocalize.GetMultiString(10522) 'Zone Type 2
            Case 523 : ReportText = modLocalize.GetMultiString(10523) 'Zone Type 3
            Case 524 : ReportText = modLocalize.GetMultiString(10524) 'Zone Type 4
            Case 525 : ReportText = modLocalize.GetMultiString(10525) 'Zone Type 5
            Case 526 : ReportText = modLocalize.GetMultiString(10526) 'Zone Type 6
            Case 527 : ReportText = modLocalize.GetMultiString(10527) 'Zone Type 7
            Case 528 : ReportText = modLocalize.GetMultiString(10528) 'Zone Type 8
            Case 529 : ReportText = modLocalize.GetMultiString(10529) 'Zone Type 9
            Case 532 : ReportText = modLocalize.GetMultiString(10555) 'Detector Type 1
            Case 533 : ReportText = modLocalize.GetMultiString(10556) 'Detector Type 2
            Case 534 : ReportText = modLocalize.GetMultiString(10657) 'Condition 1
            Case 535 : ReportText = modLocalize.GetMultiString(10658) 'Condition 2
            Case 536 : ReportText = modLocalize.GetMultiString(10659) 'Condition 3
            Case 537 : ReportText = modLocalize.GetMultiString(10660) 'Condition 4
            Case 538 : ReportText = modLocalize.GetMultiString(10661) 'Condition 5
            Case 539 : ReportText = modLocalize.GetMultiString(10662) 'Condition 6
            Case 540 : ReportText = modLocalize.GetMultiString(10663) 'Condition 7
            Case 541 : ReportText = modLocalize.GetMultiString(10664) 'Condition 8
            Case 542 : ReportText = modLocalize.GetMultiString(10665) 'Condition 9
            Case 543 : ReportText = modLocalize.GetMultiString(10666) 'Condition 10
            Case 544 : ReportText = modLocalize.GetMultiString(10667) 'Condition 11
            Case 545 : ReportText = modLocalize.GetMultiString(10668) 'Condition 12
            Case 546 : ReportText = modLocalize.GetMultiString(10669) 'Condition 13
            Case 547 : ReportText = modLocalize.GetMultiString(10670) 'Condition 14
            Case 548 : ReportText = modLocalize.GetMultiString(10671) 'Condition 15
            Case 549 : ReportText = modLocalize.GetMultiString(10672) 'Condition 16
            Case 550 : ReportText = modLocalize.GetMultiString(10678) 'Keyswitch Status 1
            Case 551 : ReportText = modLocalize.GetMultiString(10679) 'Keyswitch Status 2
            Case 552 : ReportText = modLocalize.GetMultiString(10173) 'Sun
            Case 553 : ReportText = modLocalize.GetMultiString(10174) 'Mon
            Case 554 : ReportText = modLocalize.GetMultiString(10175) 'Tue
            Case 555 : ReportText = modLocalize.GetMultiString(10176) 'Wed
            Case 556 : ReportText = modLocalize.GetMultiString(10364) 'Thu
            Case 557 : ReportText = modLocalize.GetMultiString(10356) 'Fri
            Case 558 : ReportText = modLocalize.GetMultiString(10175) 'Sat
            Case 559 : ReportText = modLocalize.GetMultiString(10364) 'Thu
            Case 560 : ReportText = modLocalize.GetMultiString(10370) 'Start Time 1
            Case 561 : ReportText = modLocalize.GetMultiString(10375) 'Stop Time 1
            Case 562 : ReportText = modLocalize.GetMultiString(10356) 'Fri
            Case 563 : ReportText = modLocalize.GetMultiString(10376) 'Start Time 2
            Case 564 : ReportText = modLocalize.GetMultiString(10377) 'Stop Time 2
            Case 580 : ReportText = modLocalize.GetMultiString(10746) 'Temporal 1
            Case 581 : ReportText = modLocalize.GetMultiString(10747) 'Temporal 2
            Case 582 : ReportText = modLocalize.GetMultiString(10748) 'Temporal 3
            Case 583 : ReportText = modLocalize.GetMultiString(10749) 'Temporal 4
            Case 584 : ReportText = modLocalize.GetMultiString(10750) 'Temporal 1 Bells
            Case 585 : ReportText = modLocalize.GetMultiString(10751) 'Temporal 2 Bells
            Case 586 : ReportText = modLocalize.GetMultiString(10752) 'Temporal 3 Bells
            Case 587 : ReportText = modLocalize.GetMultiString(10753) 'Temporal 4 Bells
            Case 588 : ReportText = modLocalize.GetMultiString(10754) 'Temporal 1 Strobes
            Case 589 : ReportText = modLocalize.GetMultiString(10755) 'Temporal 2 Strobes
            Case 565 : ReportText = modLocalize.GetMultiString(10158) 'Less than 1 second
            Case 566 : ReportText = modLocalize.GetMultiString(10160) '2 second ON, 1 second OFF
            Case 567 : ReportText = modLocalize.GetMultiString(10159) '2 second ON, 2 second OFF
            Case 568 : ReportText = modLocalize.GetMultiString(10161) '2 second ON, 3 second OFF
            Case 569 : ReportText = modLocalize.GetMultiString(10162) 'Two 1/2 second ON, 1 second OFF
            Case 570 : ReportText = modLocalize.GetMultiString(10163) '1/3 second ON, 2/3 second OFF, 5 time(s)
            Case 571 : ReportText = modLocalize.GetMultiString(10164) '1 time
            Case 572 : ReportText = modLocalize.GetMultiString(10756) 'No Disable
            Case 600 : ReportText = modLocalize.GetMultiString(10657) 'Condition 1 Programming
            Case 601 : ReportText = modLocalize.GetMultiString(10658) 'Condition 2 Programming
            Case 602 : ReportText = modLocalize.GetMultiString(10659) 'Condition 3 Programming
            Case 603 : ReportText = modLocalize.GetMultiString(10660) 'Condition 4 Programming
            Case 604 : ReportText = modLocalize.GetMultiString(10661) 'Condition 5 Programming
            Case 605 : ReportText = modLocalize.GetMultiString(10662) 'Condition 6 Programming
            Case 606 : ReportText = modLocalize.GetMultiString(10663) 'Condition 7 Programming
            Case 607 : ReportText = modLocalize.GetMultiString(10664) 'Condition 8 Programming
            Case 608 : ReportText = modLocalize.GetMultiString(10665) 'Condition 9 Programming
            Case 609 : ReportText = modLocalize.GetMultiString(10666) 'Condition 10 Programming
            Case 610 : ReportText = modLocalize.GetMultiString(10667) 'Condition 11 Programming
            Case 611 : ReportText = modLocalize.GetMultiString(10668) 'Condition 12 Programming
            Case 612 : ReportText = modLocalize.GetMultiString(10669) 'Condition 13 Programming
            Case 613 : ReportText = modLocalize.GetMultiString(10670) 'Condition 14 Programming
            Case 614 : ReportText = modLocalize.GetMultiString(10678) 'Keyswitch Status 1 Programming
            Case 615 : ReportText = modLocalize.GetMultiString(10679) 'Keyswitch Status 2 Programming
            Case 901 : ReportText = modLocalize.GetMultiString(10141) 'Alarm Verification Notes
            Case 902 : ReportText = modLocalize.GetMultiString(10142) 'Operator Instruction Notes
            Case 903 : ReportText = modLocalize.GetMultiString(10143) 'Power Supply Notes
            Case 904 : ReportText = modLocalize.GetMultiString(10144) 'Special Notes
            Case 905 : ReportText = modLocalize.GetMultiString(10145) 'Responsible Parties
            Case 911 : ReportText = modLocalize.GetMultiString(10146) 'Notes Reports
            Case 912 : ReportText = modLocalize.GetMultiString(10147) 'Special Note Report
            Case 913 : ReportText = modLocalize.GetMultiString(10148) 'Responsible Parties Report
            Case 921 : ReportText = modLocalize.GetMultiString(10149) 'Zone Points Reports
            Case 922 : ReportText = modLocalize.GetMultiString(10150) 'Compare Zone Points Reports
            Case 923 : ReportText = modLocalize.GetMultiString(10151) 'Bypass Reports
            Case 931 : ReportText = modLocalize.GetMultiString(10152) 'Account Setup & Info Reports
            Case 932 : ReportText = modLocalize.GetMultiString(10153) 'Passcodes Report
            Case 933 : ReportText = modLocalize.GetMultiString(10154) 'Device Summary Reports
            Case 934 : ReportText = modLocalize.GetMultiString(10155) 'Prepare Dealer Report CD
            Case 950 : ReportText = modLocalize.GetMultiString(10156) 'Set Up Reports Within Auto Generation
            Case 951 : ReportText = modLocalize.GetMultiString(10157) 'On Demand Reports
            Case 952 : ReportText = modLocalize.GetMultiString(10158) 'Less than 1 second
            Case 953 : ReportText = modLocalize.GetMultiString(10159) '2 second ON, 2 second OFF
            Case 954 : ReportText = modLocalize.GetMultiString(10160) '2 second ON, 1 second OFF
            Case 955 : ReportText = modLocalize.GetMultiString(10161) '2 second ON, 3 second OFF
            Case 956 : ReportText = modLocalize.GetMultiString(10162) 'Two 1/2 sec., 1 sec. OFF
            Case 957 : ReportText = modLocalize.GetMultiString(10163) 'One 1/3 second, 2/33 second OFF to 5 times
            Case 958 : ReportText = modLocalize.GetMultiString(10164) 'One time
            Case 961 : ReportText = modLocalize.GetMultiString(10165) 'R6425EU-xxx
            Case 962 : ReportText = modLocalize.GetMultiString(10166) 'R6426UK-FF-xxx
            Case 963 : ReportText = modLocalize.GetMultiString(10167) 'R6427-B-xxx
            Case 964 : ReportText = modLocalize.GetMultiString(10168) 'R6428-NM-xxx, R6428-NI-xxx
            Case 965 : ReportText = modLocalize.GetMultiString(10354) 'For use with digital dialer only
            Case 966 : ReportText = modLocalize.GetMultiString(10355) 'When programming response to "Telephone", must be same as in "Modem" SID
            Case 971 : ReportText = modLocalize.GetMultiString(10169) '3rd Party Model ID Number
            Case 972 : ReportText = modLocalize.GetMultiString(10170) '3rd Party Vendor Number
            Case 973 : ReportText = modLocalize.GetMultiString(10171) 'Program as CC
            Case 980 : ReportText = modLocalize.GetMultiString(10356) 'Fri
            Case 981 : ReportText = modLocalize.GetMultiString(10172) 'Start Time 2
            Case 982 : ReportText = modLocalize.GetMultiString(10173) 'Sun
            Case 983 : ReportText = modLocalize.GetMultiString(10174) 'Mon
            Case 984 : ReportText = modLocalize.GetMultiString(10175) 'Tue
            Case 985 : ReportText = modLocalize.GetMultiString(10176) 'Wed
            Case 986 : ReportText = modLocalize.GetMultiString(10177) 'Thu
            Case 987 : ReportText = modLocalize.GetMultiString(10178) 'Fri
            Case 2271 : ReportText = modLocalize.GetMultiString(2378) 'Sat
            Case 988 : ReportText = modLocalize.GetMultiString(10179) 'Sun
            Case 989 : ReportText = modLocalize.GetMultiString(10180) 'Mon
            Case 990 : ReportText = modLocalize.GetMultiString(10357) 'Tue
            Case 992 : ReportText = modLocalize.GetMultiString(10358) 'Wed
            Case 993 : ReportText = modLocalize.GetMultiString(10359) 'Thu
            Case 994 : ReportText = modLocalize.GetMultiString(10360) 'Fri
            Case 995 : ReportText = modLocalize.GetMultiString(10361) 'Sat
            Case 996 : ReportText = modLocalize.GetMultiString(10362) 'Sun
            Case 997 : ReportText = modLocalize.GetMultiString(10745) 'Sounder
            Case 1001 : ReportText = modLocalize.GetMultiString(10187) 'Text
            Case 1002 : ReportText = modLocalize.GetMultiString(10188) 'Display Codes
            Case 1003 : ReportText = modLocalize.GetMultiString(10189) 'Even
            Case 1004 : ReportText = modLocalize.GetMultiString(10190) 'Odd
            Case 1005 : ReportText = modLocalize.GetMultiString(10191) 'None
            Case 1006 : ReportText = modLocalize.GetMultiString(10192) 'Receipt Needed
            Case 1007 : ReportText = modLocalize.GetMultiString(10193) 'No Receipt Needed
            Case 1101 : ReportText = modLocalize.GetMultiString(10194) 'ID
            Case 1102 : ReportText = modLocalize.GetMultiString(10195) 'Label
            Case 1103 : ReportText = modLocalize.GetMultiString(10196) 'Sounder
            Case 1104 : ReportText = modLocalize.GetMultiString(10197) 'Rly Brds
            Case 1105 : ReportText = modLocalize.GetMultiString(10198) 'LED Order
            Case 1106 : ReportText = modLocalize.GetMultiString(10199) 'LEDs
            Case 1107 : ReportText = modLocalize.GetMultiString(10200) 'Switches
            Case 1108 : ReportText = modLocalize.GetMultiString(10201) 'Single
            Case 1109 : ReportText = modLocalize.GetMultiString(10202) 'Global
            Case 1110 : ReportText = modLocalize.GetMultiString(10203) 'FD-On / FA-On
            Case 1111 : ReportText = modLocalize.GetMultiString(10204) 'AC-On / DC-On
            Case 1112 : ReportText = modLocalize.GetMultiString(10205) 'than 1 second
            Case 1113 : ReportText = modLocalize.GetMultiString(10206) 'Enable
            Case 1114 : ReportText = modLocalize.GetMultiString(10207) 'Horn Freq
            Case 1115 : ReportText = modLocalize.GetMultiString(10208) 'Bell Freq
            Case 1116 : ReportText = modLocalize.GetMultiString(10209) 'Horn Temp
            Case 1117 : ReportText = modLocalize.GetMultiString(10210) 'Bell Temp
            Case 1118 : ReportText = modLocalize.GetMultiString(10211) 'Horn Vol
            Case 1119 : ReportText = modLocalize.GetMultiString(10212) 'Bell Vol
            Case 1120 : ReportText = modLocalize.GetMultiString(10213) 'Reset Times
            Case 1121 : ReportText = modLocalize.GetMultiString(10214) 'Type
            Case 1122 : ReportText = modLocalize.GetMultiString(10215) 'Restrict by Time?
            Case 1123 : ReportText = modLocalize.GetMultiString(10216) 'Sat
            Case 1124 : ReportText = modLocalize.GetMultiString(10217) 'Fri
            Case 1125 : ReportText = modLocalize.GetMultiString(10218) 'Thu
            Case 1126 : ReportText = modLocalize.GetMultiString(10219) 'Wed
            Case 1127 : ReportText = modLocalize.GetMultiString(10220) 'Tue
            Case 1128 : ReportText = modLocalize.GetMultiString(10221) 'Mon
            Case 1129 : ReportText = modLocalize.GetMultiString(10222) 'Sun
            Case 1130 : ReportText = modLocalize.GetMultiString(10223) 'AutoOut Type
            Case 1131 : ReportText = modLocalize.GetMultiString(10224) 'Dcr 1
            Case 1132 : ReportText = modLocalize.GetMultiString(10225) 'Dcr 2
            Case 1133 : ReportText = modLocalize.GetMultiString(10226) 'Serial
            Case 1134 : ReportText = modLocalize.GetMultiString(10227) 'Line Code
            Case 1135 : ReportText = modLocalize.GetMultiString(10228) 'Phone Type
            Case 1136 : ReportText = modLocalize.GetMultiString(10229) 'Rad data
            Case 1137 : ReportText = modLocalize.GetMultiString(10230) 'Activation Ctl Mode
            Case 1138 : ReportText = modLocalize.GetMultiString(10231) 'Confirm Ctl Mode
            Case 1139 : ReportText = modLocalize.GetMultiString(10232) 'Disable / LAN-off
            Case 1140 : ReportText = modLocalize.GetMultiString(10233) 'SH Vol
            Case 1141 : ReportText = modLocalize.GetMultiString(10234) 'Temp 2
            Case 1142 : ReportText = modLocalize.GetMultiString(10235) 'Temp 3
            Case 1143 : ReportText = modLocalize.GetMultiString(10236) 'Temp 4
            Case 1144 : ReportText = modLocalize.GetMultiString(10237) 'Aux Relay
            Case 1145 : ReportText = modLocalize.GetMultiString(10238) 'Settings
            Case 1146 : ReportText = modLocalize.GetMultiString(10239) 'Number
            Case 1147 : ReportText = modLocalize.GetMultiString(10240) 'Description
            Case 1148 : ReportText = modLocalize.GetMultiString(10241) 'SIA Function
            Case 1149 : ReportText = modLocalize.GetMultiString(10242) 'CID Function
            Case 1150 : ReportText = modLocalize.GetMultiString(10243) 'Baud Rate
            Case 1151 : ReportText = modLocalize.GetMultiString(10244) 'Data Length
            Case 1152 : ReportText = modLocalize.GetMultiString(10245) 'Parity
            Case 1153 : ReportText = modLocalize.GetMultiString(10246) 'Options
            Case 1154 : ReportText = modLocalize.GetMultiString(10247) 'On Hook
            Case 1155 : ReportText = modLocalize.GetMultiString(10248) 'Off Hook
            Case 1156 : ReportText = modLocalize.GetMultiString(10249) 'Seq 1 On
            Case 1157 : ReportText = modLocalize.GetMultiString(10250) 'Seq 1 Off
            Case 1158 : ReportText = modLocalize.GetMultiString(10251) 'Seq 2 On
            Case 1159 : ReportText = modLocalize.GetMultiString(10252) 'Seq 2 Off
            Case 1160 : ReportText = modLocalize.GetMultiString(10253) 'Event
            Case 1161 : ReportText = modLocalize.GetMultiString(10254) 'Panel Model Dependent
            Case 1162 : ReportText = modLocalize.GetMultiString(10255) 'Activation
            Case 1163 : ReportText = modLocalize.GetMultiString(10256) 'Deactivation
            Case 1164 : ReportText = modLocalize.GetMultiString(10257) 'Line Speed
            Case 1165 : ReportText = modLocalize.GetMultiString(10258) 'Preconfigured Fcn
            Case 1166 : ReportText = modLocalize.GetMultiString(10259) 'Most Significant Bit Priority
            Case 1167 : ReportText = modLocalize.GetMultiString(10260) 'Unknown Location
            Case 1168 : ReportText = modLocalize.GetMultiString(10261) 'Unknown Location Type
            Case 1169 : ReportText = modLocalize.GetMultiString(10262) 'Sensor Types
            Case 1170 : ReportText = modLocalize.GetMultiString(10263) 'Connected Addresses
            Case 1171 : ReportText = modLocalize.GetMultiString(10264) 'Not Responding Supervision
            Case 1172 : ReportText = modLocalize.GetMultiString(10265) 'In Forced Alarm
            Case 1173 : ReportText = modLocalize.GetMultiString(10266) 'In Threshold Alarm
            Case 1174 : ReportText = modLocalize.GetMultiString(10267) 'Output Assignments
            Case 1175 : ReportText = modLocalize.GetMultiString(10268) 'Binary Sensors
            Case 1176 : ReportText = modLocalize.GetMultiString(10269) 'Connected Addresses
            Case 1177 : ReportText = modLocalize.GetMultiString(10270) 'Sensor State
            Case 1178 : ReportText = modLocalize.GetMultiString(10271) 'Condition Definitions
            Case 1179 : ReportText = modLocalize.GetMultiString(10272) 'Critera Equation
            Case 1180 : ReportText = modLocalize.GetMultiString(10273) 'Condition 1
            Case 1181 : ReportText = modLocalize.GetMultiString(10274) 'Condition 2
            Case 1182 : ReportText = modLocalize.GetMultiString(10275) 'Condition 3
            Case 1183 : ReportText = modLocalize.GetMultiString(10276) 'Condition 4
            Case 1184 : ReportText = modLocalize.GetMultiString(10277) 'Condition 5
            Case 1185 : ReportText = modLocalize.GetMultiString(10278) 'Condition 6
            Case 1186 : ReportText = modLocalize.GetMultiString(10279) 'Condition 7
            Case 1187 : ReportText = modLocalize.GetMultiString(10280) 'Condition 8
            Case 1188 : ReportText = modLocalize.GetMultiString(10281) 'Condition 9
            Case 1189 : ReportText = modLocalize.GetMultiString(10282) 'Condition 10
            Case 1190 : ReportText = modLocalize.GetMultiString(10283) 'Condition 11
            Case 1191 : ReportText = modLocalize.GetMultiString(10284) 'Condition 12
            Case 1192 : ReportText = modLocalize.GetMultiString(10285) 'Condition 13
            Case 1193 : ReportText = modLocalize.GetMultiString(10286) 'Condition 14
            Case 1194 : ReportText = modLocalize.GetMultiString(10287) 'Condition 15
            Case 1195 : ReportText = modLocalize.GetMultiString(10288) 'Condition 16
            Case 1196 : ReportText = modLocalize.GetMultiString(10289) 'Condition True
            Case 1197 : ReportText = modLocalize.GetMultiString(10290) 'Condition False
            Case 1198 : ReportText = modLocalize.GetMultiString(10291) 'Current Temp
            Case 1199 : ReportText = modLocalize.GetMultiString(10292) 'Current Humidity
            Case 1200 : ReportText = modLocalize.GetMultiString(10293) 'Current State
            Case 1201 : ReportText = modLocalize.GetMultiString(10294) 'Output Functions
            Case 1202 : ReportText = modLocalize.GetMultiString(10295) 'IF Keyswitch Status 1
            Case 1203 : ReportText = modLocalize.GetMultiString(10296) 'Keyswitch Status
            Case 1204 : ReportText = modLocalize.GetMultiString(1902) ' Job Name
            Case 1205 : ReportText = modLocalize.GetMultiString(1903) ' User Name
            Case 1206 : ReportText = modLocalize.GetMultiString(1904) ' User Location
            Case 1207 : ReportText = modLocalize.GetMultiString(10379) ' Area
            Case 1208 : ReportText = modLocalize.GetMultiString(1320) ' Cal Configuration
            Case 1209 : ReportText = modLocalize.GetMultiString(1872) ' Entering Configuration Mode
            Case 1210 : ReportText = modLocalize.GetMultiString(1873) ' Exiting Configuration Mode
            Case 1211 : ReportText = modLocalize.GetMultiString(10382) ' Serial Number
            Case 1212 : ReportText = modLocalize.GetMultiString(1907) ' Key Switch Alarm
            Case 1251 : ReportText = modLocalize.GetMultiString(10297) 'Hello
            Case 1252 : ReportText = modLocalize.GetMultiString(10298) ' Top Line Alarm
            Case 1253 : ReportText = modLocalize.GetMultiString(10299) ' Bottom Line Alarm
            Case 1254 : ReportText = modLocalize.GetMultiString(10300) ' No Entry
            ' This must stay empty, because ReadOFData and ReadKeyswitchOptionsData treat an empty
            ' caption as a blank cell.
            Case 1255 : ReportText = ""    'Blank cells
            Case 1301 : ReportText = modLocalize.GetMultiString(10301) ' Configuration
            Case 1302 : ReportText = modLocalize.GetMultiString(10302) ' Label
            Case 1303 : ReportText = modLocalize.GetMultiString(10303) 'Type
            Case 1304 : ReportText = modLocalize.GetMultiString(10304) 'Class
            Case 1305 : ReportText = modLocalize.GetMultiString(10305) 'Type 1
            Case 1306 : ReportText = modLocalize.GetMultiString(10306) 'Restoral Enable
            Case 1307 : ReportText = modLocalize.GetMultiString(10307) 'Supervisory Restoral
            Case 1308 : ReportText = modLocalize.GetMultiString(10308) 'Verification
            Case 1309 : ReportText = modLocalize.GetMultiString(10309) 'Latching
            Case 1310 : ReportText = modLocalize.GetMultiString(10310) 'Cont Pin
            Case 1311 : ReportText = modLocalize.GetMultiString(10311) 'Type 2
            Case 1312 : ReportText = modLocalize.GetMultiString(10312) 'Type 3
            Case 1313 : ReportText = modLocalize.GetMultiString(10313) 'Independent Output Status
            Case 1314 : ReportText = modLocalize.GetMultiString(10314) 'Doubled Output Status
            Case 1315 : ReportText = modLocalize.GetMultiString(10315) 'Type A Triple Output Status 1
            Case 1316 : ReportText = modLocalize.GetMultiString(10316) 'Type B Triple Output Status 2
            Case 1317 : ReportText = modLocalize.GetMultiString(10317) 'Alarm 3
            Case 1320 : ReportText = modLocalize.GetMultiString(10380) 'Zone Type
            Case 1321 : ReportText = modLocalize.GetMultiString(10381) 'Type 4
            Case 1351 : ReportText = modLocalize.GetMultiString(10318) 'Fire Detection
            Case 1352 : ReportText = modLocalize.GetMultiString(10319) 'FIRE
            Case 1353 : ReportText = modLocalize.GetMultiString(10320)
            Case 1401 : ReportText = modLocalize.GetMultiString(10321) 'Configuration
            Case 1402 : ReportText = modLocalize.GetMultiString(10322) 'Control
            Case 1403 : ReportText = modLocalize.GetMultiString(10323) 'Keyswitch Condition
            Case 1404 : ReportText = modLocalize.GetMultiString(10324) 'Surv. Restoral
            Case 1405 : ReportText = modLocalize.GetMultiString(10325) 'Latching
            Case 1406 : ReportText = modLocalize.GetMultiString(10326) 'Delay
            Case 1407 : ReportText = modLocalize.GetMultiString(10327) 'Verify Time
            Case 1408 : ReportText = modLocalize.GetMultiString(10328) 'Access
            Case 1409 : ReportText = modLocalize.GetMultiString(10329) 'Apply to Detection
            Case 1410 : ReportText = modLocalize.GetMultiString(10330) 'FIRE and EVAC Alarm Temporal Pattern
            Case 1411 : ReportText = modLocalize.GetMultiString(10331) 'Set Max ON and OFF Time
            Case 1412 : ReportText = modLocalize.GetMultiString(10332) 'Supervised
            Case 1413 : ReportText = modLocalize.GetMultiString(10333) 'FIRE Supervision ON
            Case 1414 : ReportText = modLocalize.GetMultiString(10334) 'Test Times
            Case 1415 : ReportText = modLocalize.GetMultiString(10335) 'Output Pulse
            Case 1416 : ReportText = modLocalize.GetMultiString(10336) 'Disable Audible
            Case 1417 : ReportText = modLocalize.GetMultiString(10337) 'Auto Test AT 7240 Only
            Case 1418 : ReportText = modLocalize.GetMultiString(10338) 'Real Time Clock Adjustment
            Case 1419 : ReportText = modLocalize.GetMultiString(10339) 'Disabled
            Case 1451 : ReportText = modLocalize.GetMultiString(10340) 'Partial Functions
            Case 1452 : ReportText = modLocalize.GetMultiString(10341) 'Restorals
            Case 1453 : ReportText = modLocalize.GetMultiString(10342) 'Any Functions
            ' This must stay empty for the same reason: ReadKeyswitchOptionsData leaves such cells
            ' without an index.
            Case 1454 : ReportText = ""    'Not-configurable
            Case 1501 : ReportText = modLocalize.GetMultiString(10343) 'Delay zones if Alarms are present?
            Case 1502 : ReportText = modLocalize.GetMultiString(10344) 'Configure Z2W zones to go into alarm only when...
            Case 1503 : ReportText = modLocalize.GetMultiString(10345) 'Trouble conditions disable AW zones?
            Case 1504 : ReportText = modLocalize.GetMultiString(10346) 'Enable Companion Code Dual Passcode Protection
            Case 1505 : ReportText = modLocalize.GetMultiString(10347) 'Allow all Zone types to be isolated
            Case 1506 : ReportText = modLocalize.GetMultiString(10348) 'Alt FIRE Output Function Leading Edge time
            Case 1551 : ReportText = modLocalize.GetMultiString(10349) 'Configuration
            Case 1552 : ReportText = modLocalize.GetMultiString(10350) 'Options
            Case 1601 : ReportText = modLocalize.GetMultiString(10351) 'See Legend 1
            Case 1602 : ReportText = modLocalize.GetMultiString(10352) 'See Legend 2
            Case 1801 : ReportText = modLocalize.GetMultiString(10363) 'Used for SYSTEM ACCESS to PIN code
            Case 1802 : ReportText = modLocalize.GetMultiString(10364) 'Used for SYSTEM ACCESS to PIN code and as a Delay Zone
            Case 1803 : ReportText = modLocalize.GetMultiString(10365) 'Used to turn remote key fob devices on or off
            Case 1851 : ReportText = modLocalize.GetMultiString(10366) '1. All Digital House Codes
            Case 1852 : ReportText = modLocalize.GetMultiString(10367) '2. 1 Digital House Code
            Case 1853 : ReportText = modLocalize.GetMultiString(10368) '1. All Digital House Codes
            Case 1854 : ReportText = modLocalize.GetMultiString(10369) '2. 1 Digital House Code
            Case 1855 : ReportText = modLocalize.GetMultiString(10370) '1. All Digital House Codes
            Case 1856 : ReportText = modLocalize.GetMultiString(10371) '2. 1 Digital House Code
            Case 1857 : ReportText = modLocalize.GetMultiString(10372) '1. All Digital House Codes
            Case 1858 : ReportText = modLocalize.GetMultiString(10373) '2. 1 Digital House Code
            Case 1859 : ReportText = modLocalize.GetMultiString(10374) 'From 0 seconds to 15 seconds
            Case 1860 : ReportText = modLocalize.GetMultiString(10375) 'From 0 seconds to 240 seconds
            Case 1861 : ReportText = modLocalize.GetMultiString(10376) 'None
            Case 1862 : ReportText = modLocalize.GetMultiString(10377) 'From 0 seconds to 7200 seconds, in 1-second increments
            Case 1863 : ReportText = modLocalize.GetMultiString(10378) 'From 0 seconds to 4095 seconds, in 16 second increments
            Case 1864 : ReportText = modLocalize.GetMultiString(10939) 'Radx Pre-Valprompt
            Case 1865 : ReportText = modLocalize.GetMultiString(141) 'Repeat Last Addpoint
            Case 1866 : ReportText = modLocalize.GetMultiString(142) 'Repeat Last EditPoint
            Case 1867 : ReportText = modLocalize.GetMultiString(143) 'Repeat Last And EditPoint
            Case Else
                ReportText = modLocalize.GetMultiString(10353) 'Default text
        End Select

    End Function

    ''' <summary>
    ''' Keys 1 to 33 are resolved per panel family to ReportText IDs. Other IDs go to ReportText
    ''' unchanged, unless the family blanks them. For a family not listed here, keys 1 to 33 also go
    ''' to ReportText unchanged and return its entries with those numbers.
    ''' </summary>
    Function ReportText_OFTypes(ByRef lID As Integer) As String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function returns replacement strings
        '               for the Output Function Programming Matrix specific
        '               components of the report:
        '               Descriptions specific to the panel family are
        '               returned for the given ID number
        'PARAMETERS:
        '               lID -           MultiString ID number
        '
        'RETURNS:       String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lID1 As Integer

        Select Case gAcctInfo.Family
            Case modGlobals.PanelFamilies.pfSelneren6412
                Select Case lID
                    Case 1 : lID1 = 1102 : ReportText_OFTypes = ReportText(lID1) 'Label
                    Case 2 : lID1 = 1104 : ReportText_OFTypes = ReportText(lID1) 'Rly Brds
                    Case 3 : lID1 = 1114 : ReportText_OFTypes = ReportText(lID1) 'Horn Freq
                    Case 4 : lID1 = 1116 : ReportText_OFTypes = ReportText(lID1) 'Horn Temp
                    Case 5 : lID1 = 1123 : ReportText_OFTypes = ReportText(lID1) 'Sat
                    Case 6 : lID1 = 1125 : ReportText_OFTypes = ReportText(lID1) 'Thu
                    Case 7 : lID1 = 1131 : ReportText_OFTypes = ReportText(lID1) 'Dcr 1
                    Case 8 : lID1 = 1133 : ReportText_OFTypes = ReportText(lID1) 'Serial
                    Case 9 : lID1 = 1135 : ReportText_OFTypes = ReportText(lID1) 'Phone Type
                    Case 10 : lID1 = 1144 : ReportText_OFTypes = ReportText(lID1) 'Aux Relay
                    Case 11 : lID1 = 1145 : ReportText_OFTypes = ReportText(lID1) 'Settings
                    Case 12 : lID1 = 1146 : ReportText_OFTypes = ReportText(lID1) 'Number
                    Case 13 : lID1 = 1147 : ReportText_OFTypes = ReportText(lID1) 'Description
                    Case 14 : lID1 = 1154 : ReportText_OFTypes = ReportText(lID1) 'On Hook
                    Case 15 : lID1 = 1156 : ReportText_OFTypes = ReportText(lID1) 'Seq 1 On
                    Case 16 : lID1 = 1157 : ReportText_OFTypes = ReportText(lID1) 'Seq 1 Off
                    Case 17 : lID1 = 1162 : ReportText_OFTypes = ReportText(lID1)
                    Case 18 : lID1 = 1164 : ReportText_OFTypes = ReportText(lID1)
                    Case 19 : lID1 = 1166 : ReportText_OFTypes = ReportText(lID1)
                    Case 20 : lID1 = 1168 : ReportText_OFTypes = ReportText(lID1)
                    Case 21 : lID1 = 1170 : ReportText_OFTypes = ReportText(lID1)
                    Case 22 : lID1 = 1172 : ReportText_OFTypes = ReportText(lID1)
                    Case 23 : lID1 = 1174 : ReportText_OFTypes = ReportText(lID1)
                    Case 24 : lID1 = 1176 : ReportText_OFTypes = ReportText(lID1)
                    Case 25 : lID1 = 1178 : ReportText_OFTypes = ReportText(lID1)
                    Case 26 : lID1 = 1180 : ReportText_OFTypes = ReportText(lID1)
                    Case 27 : lID1 = 1182 : ReportText_OFTypes = ReportText(lID1)
                    Case 28 : lID1 = 1184 : ReportText_OFTypes = ReportText(lID1)
                    Case 29 : lID1 = 1186 : ReportText_OFTypes = ReportText(lID1)
                    Case 30 : lID1 = 1188 : ReportText_OFTypes = ReportText(lID1)
                    Case 31 : lID1 = 1191 : ReportText_OFTypes = ReportText(lID1)
                    ' For this family, these IDs are blanked by mapping them to 1255.
                    Case 32, 33, 1195 To 1203, 1211 : lID1 = 1255 : ReportText_OFTypes = ReportText(lID1) 'Blank
                    Case 1204, 1206 To 1210
                        Return ReportText(lID)
                    Case Else
                        Return ReportText(lID)

                End Select
            Case modGlobals.PanelFamilies.pfDS7240
                Select Case lID
                    Case 1 : lID1 = 1103 : ReportText_OFTypes = ReportText(lID1) 'Sounder
                    Case 2 : lID1 = 1105 : ReportText_OFTypes = ReportText(lID1) 'LED Order
                    Case 3 : lID1 = 1113 : ReportText_OFTypes = ReportText(lID1) 'Enable
                    Case 4 : lID1 = 1115 : ReportText_OFTypes = ReportText(lID1) 'Bell Freq
                    Case 5 : lID1 = 1124 : ReportText_OFTypes = ReportText(lID1) 'Fri
                    Case 6 : lID1 = 1126 : ReportText_OFTypes = ReportText(lID1) 'Wed
                    Case 7 : lID1 = 1132 : ReportText_OFTypes = ReportText(lID1) 'Dcr 2
                    Case 8 : lID1 = 1134 : ReportText_OFTypes = ReportText(lID1) 'Line Code
                    Case 9 : lID1 = 1207 : ReportText_OFTypes = ReportText(lID1) 'Area
                    Case 10 : lID1 = 1143 : ReportText_OFTypes = ReportText(lID1) 'Temp 4
                    Case 11 : lID1 = 1145 : ReportText_OFTypes = ReportText(lID1) 'Settings
                    Case 12 : lID1 = 1146 : ReportText_OFTypes = ReportText(lID1) 'Number
                    Case 13 : lID1 = 1147 : ReportText_OFTypes = ReportText(lID1) 'Description
                    Case 14 : lID1 = 1153 : ReportText_OFTypes = ReportText(lID1) 'Options
                    Case 15 : lID1 = 1155 : ReportText_OFTypes = ReportText(lID1) 'Off Hook
                    Case 16 : lID1 = 1208 : ReportText_OFTypes = ReportText(lID1) 'Cal Configuration
                    Case 17 : lID1 = 1161 : ReportText_OFTypes = ReportText(lID1)
                    Case 18 : lID1 = 1163 : ReportText_OFTypes = ReportText(lID1)
                    Case 19 : lID1 = 1165 : ReportText_OFTypes = ReportText(lID1)
                    Case 20 : lID1 = 1167 : ReportText_OFTypes = ReportText(lID1)
                    Case 21 : lID1 = 1169 : ReportText_OFTypes = ReportText(lID1)
                    Case 22 : lID1 = 1171 : ReportText_OFTypes = ReportText(lID1)
                    Case 23 : lID1 = 1173 : ReportText_OFTypes = ReportText(lID1)
                    Case 24 : lID1 = 1175 : ReportText_OFTypes = ReportText(lID1)
                    Case 25 : lID1 = 1177 : ReportText_OFTypes = ReportText(lID1)
                    Case 26 : lID1 = 1179 : ReportText_OFTypes = ReportText(lID1)
                    Case 27 : lID1 = 1181 : ReportText_OFTypes = ReportText(lID1)
                    Case 28 : lID1 = 1183 : ReportText_OFTypes = ReportText(lID1)
                    Case 29 : lID1 = 1185 : ReportText_OFTypes = ReportText(lID1)
                    Case 30 : lID1 = 1187 : ReportText_OFTypes = ReportText(lID1)
                    Case 31 : lID1 = 1190 : ReportText_OFTypes = ReportText(lID1)
                    Case 32, 33, 1195 To 1203, 1211 : lID1 = 1255 : ReportText_OFTypes = ReportText(lID1) 'Blank
                    Case 1204, 1206 To 1210
                        Return ReportText(lID)
                    Case Else
                        Return ReportText(lID)

                End Select
            Case modGlobals.PanelFamilies.pfTeltavio7240
                Select Case lID
                    Case 1 : lID1 = 1102 : ReportText_OFTypes = ReportText(lID1) 'Label
                    Case 2 : lID1 = 1104 : ReportText_OFTypes = ReportText(lID1) 'Rly Brds
                    Case 3 : lID1 = 1113 : ReportText_OFTypes = ReportText(lID1) 'Enable
                    Case 4 : lID1 = 1115 : ReportText_OFTypes = ReportText(lID1) 'Bell Freq
                    Case 5 : lID1 = 1123 : ReportText_OFTypes = ReportText(lID1) 'Sat
                    Case 6 : lID1 = 1125 : ReportText_OFTypes = ReportText(lID1) 'Thu
                    Case 7 : lID1 = 1131 : ReportText_OFTypes = ReportText(lID1) 'Dcr 1
                    Case 8 : lID1 = 1133 : ReportText_OFTypes = ReportText(lID1) 'Serial
                    Case 9 : lID1 = 1207 : ReportText_OFTypes = ReportText(lID1) 'Area
                    Case 10 : lID1 = 1143 : ReportText_OFTypes = ReportText(lID1) 'Temp 4
                    Case 11 : lID1 = 1145 : ReportText_OFTypes = ReportText(lID1) 'Settings
                    Case 12 : lID1 = 1146 : ReportText_OFTypes = ReportText(lID1) 'Number
                    Case 13 : lID1 = 1147 : ReportText_OFTypes = ReportText(lID1) 'Description
                    Case 14 : lID1 = 1153 : ReportText_OFTypes = ReportText(lID1) 'Options
                    Case 15 : lID1 = 1155 : ReportText_OFTypes = ReportText(lID1) 'Off Hook
                    Case 16 : lID1 = 1208 : ReportText_OFTypes = ReportText(lID1) 'Cal Configuration
                    Case 17 : lID1 = 1161 : ReportText_OFTypes = ReportText(lID1)
                    Case 18 : lID1 = 1163 : ReportText_OFTypes = ReportText(lID1)
                    Case 19 : lID1 = 1166 : ReportText_OFTypes = ReportText(lID1)
                    Case 20 : lID1 = 1167 : ReportText_OFTypes = ReportText(lID1)
                    Case 21 : lID1 = 1169 : ReportText_OFTypes = ReportText(lID1)
                    Case 22 : lID1 = 1172 : ReportText_OFTypes = ReportText(lID1)
                    Case 23 : lID1 = 1173 : ReportText_OFTypes = ReportText(lID1)
                    Case 24 : lID1 = 1175 : ReportText_OFTypes = ReportText(lID1)
                    Case 25 : lID1 = 1178 : ReportText_OFTypes = ReportText(lID1)
                    Case 26 : lID1 = 1179 : ReportText_OFTypes = ReportText(lID1)
                    Case 27 : lID1 = 1181 : ReportText_OFTypes = ReportText(lID1)
                    Case 28 : lID1 = 1183 : ReportText_OFTypes = ReportText(lID1)
                    Case 29 : lID1 = 1185 : ReportText_OFTypes = ReportText(lID1)
                    Case 30 : lID1 = 1187 : ReportText_OFTypes = ReportText(lID1)
                    Case 31 : lID1 = 1191 : ReportText_OFTypes = ReportText(lID1)
                    Case 32, 33, 1195 To 1203, 1211 : lID1 = 1255 : ReportText_OFTypes = ReportText(lID1) 'Blank
                    Case 1204, 1206 To 1210
                        Return ReportText(lID)
                    Case Else
                        Return ReportText(lID)

                End Select
            Case modGlobals.PanelFamilies.pfUK7240
                Select Case lID
                    Case 1 : lID1 = 1103 : ReportText_OFTypes = ReportText(lID1) 'Sounder
                    Case 2 : lID1 = 1105 : ReportText_OFTypes = ReportText(lID1) 'LED Order
                    Case 3 : lID1 = 1113 : ReportText_OFTypes = ReportText(lID1) 'Enable
                    Case 4 : lID1 = 1115 : ReportText_OFTypes = ReportText(lID1) 'Bell Freq
                    Case 5 : lID1 = 1124 : ReportText_OFTypes = ReportText(lID1) 'Fri
                    Case 6 : lID1 = 1126 : ReportText_OFTypes = ReportText(lID1) 'Wed
                    Case 7 : lID1 = 1132 : ReportText_OFTypes = ReportText(lID1) 'Dcr 2
                    Case 8 : lID1 = 1134 : ReportText_OFTypes = ReportText(lID1) 'Line Code
                    Case 9 : lID1 = 1207 : ReportText_OFTypes = ReportText(lID1) 'Area
                    Case 10 : lID1 = 1143 : ReportText_OFTypes = ReportText(lID1) 'Temp 4
                    Case 11 : lID1 = 1204 : ReportText_OFTypes = ReportText(lID1) 'Job Name
                    Case 12 : lID1 = 1205 : ReportText_OFTypes = ReportText(lID1) 'User Name
                    Case 13 : lID1 = 1206 : ReportText_OFTypes = ReportText(lID1) 'User Location
                    Case 14 : lID1 = 1153 : ReportText_OFTypes = ReportText(lID1) 'Options
                    Case 15 : lID1 = 1155 : ReportText_OFTypes = ReportText(lID1) 'Off Hook
                    Case 16 : lID1 = 1208 : ReportText_OFTypes = ReportText(lID1) 'Cal Configuration
                    Case 17 : lID1 = 1161 : ReportText_OFTypes = ReportText(lID1)
                    Case 18 : lID1 = 1163 : ReportText_OFTypes = ReportText(lID1)
                    Case 19 : lID1 = 1165 : ReportText_OFTypes = ReportText(lID1)
                    Case 20 : lID1 = 1167 : ReportText_OFTypes = ReportText(lID1)
                    Case 21 : lID1 = 1169 : ReportText_OFTypes = ReportText(lID1)
                    Case 22 : lID1 = 1171 : ReportText_OFTypes = ReportText(lID1)
                    Case 23 : lID1 = 1173 : ReportText_OFTypes = ReportText(lID1)
                    Case 24 : lID1 = 1175 : ReportText_OFTypes = ReportText(lID1)
                    Case 25 : lID1 = 1177 : ReportText_OFTypes = ReportText(lID1)
                    Case 26 : lID1 = 1179 : ReportText_OFTypes = ReportText(lID1)
                    Case 27 : lID1 = 1181 : ReportText_OFTypes = ReportText(lID1)
                    Case 28 : lID1 = 1183 : ReportText_OFTypes = ReportText(lID1)
                    Case 29 : lID1 = 1185 : ReportText_OFTypes = ReportText(lID1)
                    Case 30 : lID1 = 1187 : ReportText_OFTypes = ReportText(lID1)
                    Case 31 : lID1 = 1190 : ReportText_OFTypes = ReportText(lID1)
                    Case 32 : lID1 = 1193 : ReportText_OFTypes = ReportText(lID1)
                    Case 33 : lID1 = 1194 : ReportText_OFTypes = ReportText(lID1)
                    ' For pfUK7240 only 1211 is blanked, while 32 and 33 have their own captions.
                    Case 1211 : lID1 = 1255 : ReportText_OFTypes = ReportText(lID1) 'Blank
                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfINT7240
                Select Case lID
                    Case 1 : lID1 = 1103 : ReportText_OFTypes = ReportText(lID1) 'Sounder
                    Case 2 : lID1 = 1105 : ReportText_OFTypes = ReportText(lID1) 'LED Order
                    Case 3 : lID1 = 1113 : ReportText_OFTypes = ReportText(lID1) 'Enable
                    Case 4 : lID1 = 1115 : ReportText_OFTypes = ReportText(lID1) 'Bell Freq
                    Case 5 : lID1 = 1124 : ReportText_OFTypes = ReportText(lID1) 'Fri
                    Case 6 : lID1 = 1126 : ReportText_OFTypes = ReportText(lID1) 'Wed
                    Case 7 : lID1 = 1132 : ReportText_OFTypes = ReportText(lID1) 'Dcr 2
                    Case 8 : lID1 = 1134 : ReportText_OFTypes = ReportText(lID1) 'Line Code
                    Case 9 : lID1 = 1207 : ReportText_OFTypes = ReportText(lID1) 'Area
                    Case 10 : lID1 = 1143 : ReportText_OFTypes = ReportText(lID1) 'Temp 4
                    Case 11 : lID1 = 1145 : ReportText_OFTypes = ReportText(lID1) 'Settings
                    Case 12 : lID1 = 1146 : ReportText_OFTypes = ReportText(lID1) 'Number
                    Case 13 : lID1 = 1147 : ReportText_OFTypes = ReportText(lID1) 'Description
                    Case 14 : lID1 = 1153 : ReportText_OFTypes = ReportText(lID1) 'Options
                    Case 15 : lID1 = 1155 : ReportText_OFTypes = ReportText(lID1) 'Off Hook
                    Case 16 : lID1 = 1208 : ReportText_OFTypes = ReportText(lID1) 'Cal Configuration
                    Case 17 : lID1 = 1161 : ReportText_OFTypes = ReportText(lID1)
                    Case 18 : lID1 = 1163 : ReportText_OFTypes = ReportText(lID1)
                    Case 19 : lID1 = 1165 : ReportText_OFTypes = ReportText(lID1)
                    Case 20 : lID1 = 1167 : ReportText_OFTypes = ReportText(lID1)
                    Case 21 : lID1 = 1169 : ReportText_OFTypes = ReportText(lID1)
                    Case 22 : lID1 = 1171 : ReportText_OFTypes = ReportText(lID1)
                    Case 23 : lID1 = 1173 : ReportText_OFTypes = ReportText(lID1)
                    Case 24 : lID1 = 1175 : ReportText_OFTypes = ReportText(lID1)
                    Case 25 : lID1 = 1177 : ReportText_OFTypes = ReportText(lID1)
                    Case 26 : lID1 = 1179 : ReportText_OFTypes = ReportText(lID1)
                    Case 27 : lID1 = 1181 : ReportText_OFTypes = ReportText(lID1)
                    Case 28 : lID1 = 1183 : ReportText_OFTypes = ReportText(lID1)
                    Case 29 : lID1 = 1185 : ReportText_OFTypes = ReportText(lID1)
                    Case 30 : lID1 = 1187 : ReportText_OFTypes = ReportText(lID1)
                    Case 31 : lID1 = 1190 : ReportText_OFTypes = ReportText(lID1)
                    Case 32 : lID1 = 1209 : ReportText_OFTypes = ReportText(lID1) 'Entering Configuration Mode
                    Case 33 : lID1 = 1210 : ReportText_OFTypes = ReportText(lID1) 'Exiting Configuration Mode
                    Case 1211
                        ' The serial number caption for 1211 and the keyswitch alarm caption for
                        ' 1111 are shown only for panel types 41 and 42. Other pfINT7240 panels
                        ' get a blank cell for 1211 and the normal 1111 caption.
                        If gAcctInfo.PanelTypeID = "41" Or gAcctInfo.PanelTypeID = "42" Then
                            lID1 = 1211
                            Return ReportText(lID1) 'Shows serial number for UK7240SE
                        Else
                            lID1 = 1255
                            Return ReportText(lID1) 'Blank
                        End If
                        'Programmable for UK7240se
                    Case 1111
                        If gAcctInfo.PanelTypeID = "41" Or gAcctInfo.PanelTypeID = "42" Then
                            lID1 = 1212
                            Return ReportText(lID1) 'Shows Key switch Alarm for UK7240SE
                        Else
                            'Show Original Sub item Keyswitch Status
                            Return ReportText(lID)
                        End If
                    Case Else
                        Return ReportText(lID)
                End Select
            Case Else
                Return ReportText(lID)
        End Select

    End Function

    ''' <summary>
    ''' Keys 1 to 3 are resolved per panel family. All other IDs, and all IDs for unlisted families,
    ''' go to ReportText unchanged.
    ''' </summary>
    Function ReportText_ZonePointTypes(ByRef lID As Integer) As String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function returns replacement strings
        '               for the Zone Point Types screen
        '               specific components of the report.
        'PARAMETERS:
        '               lID -         MultiString ID number
        '
        'RETURNS:       String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lID2 As Integer

        Select Case gAcctInfo.Family
            Case modGlobals.PanelFamilies.pfSelneren6412
                Select Case lID
                    Case 1 : lID2 = 1305 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 1
                    Case 2 : lID2 = 1312 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 3

                    Case 3 : lID2 = 1352 : ReportText_ZonePointTypes = ReportText(lID2) 'FIRE
                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfDS7240
                Select Case lID
                    Case 1 : lID2 = 1305 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 1
                    Case 2 : lID2 = 1311 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 2

                    Case 3 : lID2 = 1351 : ReportText_ZonePointTypes = ReportText(lID2) 'Fire Detection
                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfTeltavio7240
                Select Case lID
                    Case 1 : lID2 = 1305 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 1
                    Case 2 : lID2 = 1311 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 2

                    Case 3 : lID2 = 1351 : ReportText_ZonePointTypes = ReportText(lID2) 'Fire Detection
                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfUK7240
                Select Case lID
                    Case 1 : lID2 = 1304 : ReportText_ZonePointTypes = ReportText(lID2) 'Class
                    Case 2 : lID2 = 1311 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 2

                    Case 3 : lID2 = 1351 : ReportText_ZonePointTypes = ReportText(lID2) 'Fire Detection
                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfINT7240
                Select Case lID
                    Case 1 : lID2 = 1304 : ReportText_ZonePointTypes = ReportText(lID2) 'Class
                    Case 2 : lID2 = 1311 : ReportText_ZonePointTypes = ReportText(lID2) 'Type 2

                    Case 3 : lID2 = 1351 : ReportText_ZonePointTypes = ReportText(lID2) 'Fire Detection
                    Case Else
                        Return ReportText(lID)
                End Select
            Case Else
                Return ReportText(lID)
        End Select

    End Function

    ''' <summary>
    ''' Keys 1 to 7 and 1419 are resolved per panel family. pfUK7240 and pfINT7240 keep 1419's own
    ''' ReportText caption, while the other three listed families map it to 1454, an empty cell.
    ''' </summary>
    Function ReportText_KeyswitchOptions(ByRef lID As Integer) As String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function returns replacement strings
        '               for the KeyswitchOptions screen components
        '               of the report.
        'PARAMETERS:
        '               lID -         MultiString ID number
        '
        'RETURNS:       String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lID2 As Integer

        Select Case gAcctInfo.Family
            Case modGlobals.PanelFamilies.pfSelneren6412
                Select Case lID
                    Case 1 : lID2 = 1405 : ReportText_KeyswitchOptions = ReportText(lID2) 'Exception
                    Case 2 : lID2 = 1407 : ReportText_KeyswitchOptions = ReportText(lID2) 'Verify Time
                    Case 3 : lID2 = 1409 : ReportText_KeyswitchOptions = ReportText(lID2) 'Apply to detection
                    Case 4 : lID2 = 1414 : ReportText_KeyswitchOptions = ReportText(lID2) 'Test Times
                    Case 5 : lID2 = 1416 : ReportText_KeyswitchOptions = ReportText(lID2) 'Disable audible
                    Case 6 : lID2 = 1418 : ReportText_KeyswitchOptions = ReportText(lID2) 'Real Time Clock
                    Case 1419 : lID2 = 1454 : ReportText_KeyswitchOptions = ReportText(lID2) 'Not-configurable
                    Case 7 : lID2 = 1453 : ReportText_KeyswitchOptions = ReportText(lID2) 'Any Functions

                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfDS7240
                Select Case lID
                    Case 1 : lID2 = 1404 : ReportText_KeyswitchOptions = ReportText(lID2) 'Exception
                    Case 2 : lID2 = 1406 : ReportText_KeyswitchOptions = ReportText(lID2) 'Verify Time
                    Case 3 : lID2 = 1408 : ReportText_KeyswitchOptions = ReportText(lID2) 'Apply to detection
                    Case 4 : lID2 = 1413 : ReportText_KeyswitchOptions = ReportText(lID2) 'Test Times
                    Case 5 : lID2 = 1415 : ReportText_KeyswitchOptions = ReportText(lID2) 'Disable audible
                    Case 6 : lID2 = 1417 : ReportText_KeyswitchOptions = ReportText(lID2) 'Auto test
                    Case 1419 : lID2 = 1454 : ReportText_KeyswitchOptions = ReportText(lID2) 'Not-configurable
                    Case 7 : lID2 = 1452 : ReportText_KeyswitchOptions = ReportText(lID2) 'Restorals

                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfTeltavio7240
                Select Case lID
                    Case 1 : lID2 = 1404 : ReportText_KeyswitchOptions = ReportText(lID2) 'Exception
                    Case 2 : lID2 = 1406 : ReportText_KeyswitchOptions = ReportText(lID2) 'Verify Time
                    Case 3 : lID2 = 1408 : ReportText_KeyswitchOptions = ReportText(lID2) 'Apply to detection
                    Case 4 : lID2 = 1413 : ReportText_KeyswitchOptions = ReportText(lID2) 'Test Times
                    Case 5 : lID2 = 1415 : ReportText_KeyswitchOptions = ReportText(lID2) 'Disable audible
                    Case 6 : lID2 = 1417 : ReportText_KeyswitchOptions = ReportText(lID2) 'Auto test
                    Case 1419 : lID2 = 1454 : ReportText_KeyswitchOptions = ReportText(lID2) 'Not-configurable
                    Case 7 : lID2 = 1452 : ReportText_KeyswitchOptions = ReportText(lID2) 'Restorals

                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfUK7240
                Select Case lID
                    Case 1 : lID2 = 1404 : ReportText_KeyswitchOptions = ReportText(lID2) 'Exception
                    Case 2 : lID2 = 1406 : ReportText_KeyswitchOptions = ReportText(lID2) 'Verify Time
                    Case 3 : lID2 = 1408 : ReportText_KeyswitchOptions = ReportText(lID2) 'Apply to detection
                    Case 4 : lID2 = 1413 : ReportText_KeyswitchOptions = ReportText(lID2) 'Test Times
                    Case 5 : lID2 = 1415 : ReportText_KeyswitchOptions = ReportText(lID2) 'Disable audible
                    Case 6 : lID2 = 1417 : ReportText_KeyswitchOptions = ReportText(lID2) 'Auto test
                    Case 1419 : Return ReportText(lID)
                    Case 7 : lID2 = 1452 : ReportText_KeyswitchOptions = ReportText(lID2) 'Restorals
                    Case Else
                        Return ReportText(lID)
                End Select
            Case modGlobals.PanelFamilies.pfINT7240
                Select Case lID
                    Case 1 : lID2 = 1404 : ReportText_KeyswitchOptions = ReportText(lID2) 'Exception
                    Case 2 : lID2 = 1406 : ReportText_KeyswitchOptions = ReportText(lID2) 'Verify Time
                    Case 3 : lID2 = 1408 : ReportText_KeyswitchOptions = ReportText(lID2) 'Apply to detection
                    Case 4 : lID2 = 1413 : ReportText_KeyswitchOptions = ReportText(lID2) 'Test Times
                    Case 5 : lID2 = 1415 : ReportText_KeyswitchOptions = ReportText(lID2) 'Disable audible
                    Case 6 : lID2 = 1417 : ReportText_KeyswitchOptions = ReportText(lID2) 'Auto test
                    Case 1419 : Return ReportText(lID)
                    Case 7 : lID2 = 1452 : ReportText_KeyswitchOptions = ReportText(lID2) 'Restorals
                    Case Else
                        Return ReportText(lID)
                End Select
            Case Else
                Return ReportText(lID)
        End Select

    End Function

    ''' <summary>
    ''' Works in two passes. The first pass builds every sub report's array into gcolReportData. The
    ''' second pass copies each array, row by row, into PanelTable. No On Error statement is active
    ''' in this function, so an Err.Raise or a failed collection lookup leaves as an exception to
    ''' the caller, and the returned value is only ever 0.
    ''' </summary>
    Function DisplayReport(ByRef objMaster As clsMaster, ByRef PanelTable As Reportset.ReportSetDataTable) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function produces the report acccording to the
        '               clsMaster object. It reads each property page
        '               and assembles a data array containing the values
        '               for report publication.
        '
        'PARAMETERS:
        '               objMaster - a clsMaster object with all it's
        '                               properties set. It has a collection of
        '                               clsSub items which are used to set up the
        '                               object pointers for the report.
        '               PanelTable -    A typed dataset to receive the report.
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lRetVal As Integer
        Dim lStartTime As Integer

        Dim iNumSubReports As Short, iNum As Short, iSpecialCase As Integer
        Dim CurrentType As Integer, iNoteType As Short
        Dim objSubReport As clsSub
        Dim vControlPtr As Object, vArrData As Object
        Dim iID As Integer
        Dim sDataKey As String
        Dim sMasterReportName As String, sReportTitle As String

        DisplayReport = 0

        ' gcolReportData is replaced on every call, so arrays from an earlier report are dropped.
        gcolReportData = New Collection

        'Do the read of the special case reports first if any.
        'Special case reports save directly into gcolReportData
        'collection -- not through the objMaster.mcolSubReport
        'collection

        iNumSubReports = objMaster.mcolSubReports.Count
        ' Special cases store their array under msSpecialCaseID. Property pages store theirs under
        ' the page ID, because ReadReportData and ReadHolidayIndexData use objPropPage.ID as the
        ' key. The sub reports are walked in collection order, which is the SR_INDEX order of the
        ' query.
        For iNum = 1 To iNumSubReports
            'Do not change this Select Case code without reviewing the gsListName handler
            Select Case objMaster.mcolSubReports.Item(iNum).msSpecialCaseID
                Case "SPECIAL_CASE_Zone_Pt_Notes"
                    iNoteType = 1
                    lRetVal = ReadNoteData(iNoteType, gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6403)
                    End If
                Case "SPECIAL_CASE_OF_Types"
                    lRetVal = ReadOFData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6404)
                    End If
                Case "SPECIAL_CASE_See_Legend1", "SPECIAL_CASE_See_Legend2"
                    lRetVal = ReadSeeLegendData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6405)
                    End If
                Case "SPECIAL_CASE_Zone_Pt_Types"
                    lRetVal = ReadZonePointTypesData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6406)
                    End If
                Case "SPECIAL_CASE_Keyswitch_Options"
                    lRetVal = ReadKeyswitchOptionsData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6407)
                    End If
                Case "SPECIAL_CASE_Alarm_Restoral_Options"
                    lRetVal = ReadAlarmRestoralOptionsData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6408)
                    End If
                ' The holiday page is recognized by this exact SC_ID text. It is read by
                ' ReadHolidayIndexData instead of ReadReportData, and ppCurrent is still set and
                ' loaded the same way.
                Case "Holiday Indexes"
                    'Do the holiday and forces read
                    ppCurrent = PEG.PropertyPages.Item(CStr(objMaster.mcolSubReports.Item(iNum).mlPageID))
                    If ppCurrent Is Nothing Then
                        Err.Raise(vbObjectError + 6505)
                    Else
                        'already read previously so check again, because now need to read
                        'through to UES which could take a while.
                        If Not ppCurrent.Loaded Then
                            lRetVal = PEG.LoadPropertyPage(ppCurrent.ID)
                            If lRetVal <> ERROR_SUCCESS Then
                                Err.Raise(vbObjectError + 6505)
                            End If
                        End If
                        lRetVal = ReadHolidayIndexData(ppCurrent, gcolReportData)
                        If lRetVal <> ERROR_SUCCESS Then
                            Err.Raise(vbObjectError + 6409)
                        End If
                    End If
                Case Else
                    'get a ppCurrent object for the sub report page
                    ppCurrent = PEG.PropertyPages.Item(CStr(objMaster.mcolSubReports.Item(iNum).mlPageID))
                    ' ppCurrent is module-level and must point at the page being read, because
                    ' ReadReportData takes its first column heading from ppCurrent.Text. A page
                    ' that is not loaded yet is loaded first, and any lookup or load failure
                    ' raises 6505 above vbObjectError.
                    If ppCurrent Is Nothing Then
                        Err.Raise(vbObjectError + 6505)
                    Else
                        If Not ppCurrent.Loaded Then
                            lRetVal = PEG.LoadPropertyPage(ppCurrent.ID)
                            If lRetVal <> ERROR_SUCCESS Then
                                Err.Raise(vbObjectError + 6505)
                            End If
                        End If
                        'If the ppCurrent object is not nothing, then
                        'read the data.
                        lRetVal = ReadReportData(ppCurrent, gcolReportData)
                        If lRetVal <> ERROR_SUCCESS Then
                            Err.Raise(vbObjectError + 6401)
                        End If
                    End If
            End Select
        Next iNum

        'Put the data into PanelClass table
        iSpecialCase = 0
        'Read and display each subreport out of gcolData, using the PanelClass table
        iNumSubReports = objMaster.mcolSubReports.Count
        For iNum = 1 To iNumSubReports
            objSubReport = CType(objMaster.mcolSubReports.Item(iNum), clsSub)
            ' The second pass looks up every sub report under the key the first pass stored it
            ' with: a special case under its special-case ID, a property page under its page ID.
            sDataKey = objSubReport.mlPageID.ToString
            If objSubReport.msSpecialCaseID Like "SPECIAL_CASE_*" Then sDataKey = objSubReport.msSpecialCaseID
            vArrData = gcolReportData.Item(sDataKey)

            ' The arrays are used from index 1. Row 0 and column 0 are skipped, and array column n
            ' goes to table column ordinal n.
            Dim iR As Integer = UBound(vArrData, 1)
            Dim iC As Integer = UBound(vArrData, 2)
            Dim rowCurrent As Reportset.ReportSetRow

            For iRow As Integer = 1 To iR
                rowCurrent = PanelTable.NewReportSetRow
                For iCol As Integer = 1 To iC
                    ' Row 1 is the heading row of every array, and only its cells get the @
                    ' prefix. ToString is applied to the cell first, so a heading cell that is
                    ' Nothing raises.
                    If iRow <> 1 Then
                        'fill the array, don't trim string beginning or end,...they should be padded with spaces
                        rowCurrent(iCol) = vArrData(iRow, iCol)
                    Else
                        'prepend a char in every column of the 1st row
                        rowCurrent(iCol) = vArrData(iRow, iCol).ToString.Insert(0, "@")
                    End If
                Next iCol
                rowCurrent("Designer") = CStr(objSubReport.msDesignerID)
                rowCurrent("Position") = CStr(objSubReport.msPosition)

                PanelTable.AddReportSetRow(rowCurrent)
            Next iRow

        Next iNum

        'Set the title of the report globally
        If gbSecPasscode Then
            ' In passcode mode the title comes from glTitleSecPasscode instead of the master's
            ' TITLE_TEXT_ID. gAcctInfo.Title carries it on to the report window.
            sReportTitle = ReportText(glTitleSecPasscode)
            sMasterReportName = gAcctInfo.AccountName + " - " + sReportTitle
        Else
            sReportTitle = ReportText(objMaster.mlTitleText_ID)
            sMasterReportName = gAcctInfo.AccountName + " - " + sReportTitle
        End If
        gAcctInfo.Title = sReportTitle

ExitHandler:
        On Error Resume Next
        objSubReport = Nothing
        vControlPtr = Nothing

        Exit Function

    End Function

    ''' <summary>
    ''' This overload uses the same two passes and the same key rules as the ReportSet overload. Its
    ''' rows go to the list report table and carry no Designer or Position values.
    ''' </summary>
    Function DisplayReport(ByRef objMaster As clsMaster, ByRef PanelTable As DataSetListReport.ForListReportDataTable) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function produces the report acccording to the
        '               clsMaster object. It reads each property page
        '               and assembles a data array containing the values
        '               for report publication.
        '
        'PARAMETERS:
        '               objMaster - a clsMaster object with all it's
        '                               properties set. It has a collection of
        '                               clsSub items which are used to set up the
        '                               object pointers for the report.
        '               PanelTable -    A typed dataset to receive the report.
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lRetVal As Integer
        Dim lStartTime As Integer

        Dim iNumSubReports As Short, iNum As Short, iSpecialCase As Integer
        Dim CurrentType As Integer, iNoteType As Short
        Dim objSubReport As clsSub
        Dim vControlPtr As Object, vArrData As Object
        Dim iID As Integer
        Dim sDataKey As String
        Dim sMasterReportName As String, sReportTitle As String

        DisplayReport = 0

        gcolReportData = New Collection

        'Do the read of the special case reports first if any.
        'Special case reports save directly into gcolReportData
        'collection -- not through the objMaster.mcolSubReport
        'collection

        iNumSubReports = objMaster.mcolSubReports.Count
        For iNum = 1 To iNumSubReports
            'Do not change this Select Case code without reviewing the gsListName handler
            Select Case objMaster.mcolSubReports.Item(iNum).msSpecialCaseID
                Case "SPECIAL_CASE_Zone_Pt_Notes"
                    iNoteType = 1
                    lRetVal = ReadNoteData(iNoteType, gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6403)
                    End If
                Case "SPECIAL_CASE_OF_Types"
                    lRetVal = ReadOFData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6404)
                    End If
                Case "SPECIAL_CASE_See_Legend1", "SPECIAL_CASE_See_Legend2"
                    lRetVal = ReadSeeLegendData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6405)
                    End If
                Case "SPECIAL_CASE_Zone_Pt_Types"
                    lRetVal = ReadZonePointTypesData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6406)
                    End If
                Case "SPECIAL_CASE_Keyswitch_Options"
                    lRetVal = ReadKeyswitchOptionsData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6407)
                    End If
                Case "SPECIAL_CASE_Alarm_Restoral_Options"
                    lRetVal = ReadAlarmRestoralOptionsData(gcolReportData, objMaster.mcolSubReports.Item(iNum).msSpecialCaseID)
                    If lRetVal <> ERROR_SUCCESS Then
                        Err.Raise(vbObjectError + 6408)
                    End If
                Case "Holiday Indexes"
                    'Do the holiday and forces read
                    ppCurrent = PEG.PropertyPages.Item(CStr(objMaster.mcolSubReports.Item(iNum).mlPageID))
                    If ppCurrent Is Nothing Then
                        Err.Raise(vbObjectError + 6505)
                    Else
                        'already read previously so check again, because now need to read
                        'through to UES which could take a while.
                        If Not ppCurrent.Loaded Then
                            lRetVal = PEG.LoadPropertyPage(ppCurrent.ID)
                            If lRetVal <> ERROR_SUCCESS Then
                                Err.Raise(vbObjectError + 6505)
                            End If
                        End If
                        lRetVal = ReadHolidayIndexData(ppCurrent, gcolReportData)
                        If lRetVal <> ERROR_SUCCESS Then
                            Err.Raise(vbObjectError + 6409)
                        End If
                    End If
                Case Else
                    'get a ppCurrent object for the sub report page
                    ppCurrent = PEG.PropertyPages.Item(CStr(objMaster.mcolSubReports.Item(iNum).mlPageID))
                    If ppCurrent Is Nothing Then
                        Err.Raise(vbObjectError + 6505)
                    Else
                        If Not ppCurrent.Loaded Then
                            lRetVal = PEG.LoadPropertyPage(ppCurrent.ID)
                            If lRetVal <> ERROR_SUCCESS Then
                                Err.Raise(vbObjectError + 6505)
                            End If
                        End If
                        'If the ppCurrent object is not nothing, then
                        'read the data.
                        lRetVal = ReadReportData(ppCurrent, gcolReportData)
                        If lRetVal <> ERROR_SUCCESS Then
                            Err.Raise(vbObjectError + 6401)
                        End If
                    End If
            End Select
        Next iNum

        'Put the data into PanelClass table
        iSpecialCase = 0
        'Read and display each subreport out of gcolData, using the PanelClass table
        iNumSubReports = objMaster.mcolSubReports.Count
        For iNum = 1 To iNumSubReports
            objSubReport = CType(objMaster.mcolSubReports.Item(iNum), clsSub)
            vArrData = gcolReportData.Item(objSubReport.mlPageID.ToString)

            Dim iR As Integer = UBound(vArrData, 1)
            Dim iC As Integer = UBound(vArrData, 2)
            Dim rowCurrent As DataSetListReport.ForListReportRow

            For iRow As Integer = 1 To iR
                rowCurrent = PanelTable.NewForListReportRow
                For iCol As Integer = 1 To iC
                    If iRow <> 1 Then
                        'fill the array, don't trim string beginning or end,...they should be padded with spaces
                        rowCurrent(iCol) = vArrData(iRow, iCol)
                    Else
                        'prepend a char in every column of the 1st row
                        rowCurrent(iCol) = vArrData(iRow, iCol).ToString.Insert(0, "@")
                    End If
                Next iCol

                PanelTable.AddForListReportRow(rowCurrent)
            Next iRow

        Next iNum

        'Set the title of the report globally
        If gbSecPasscode Then
            sReportTitle = ReportText(glTitleSecPasscode)
            sMasterReportName = gAcctInfo.AccountName + " - " + sReportTitle
        Else
            sReportTitle = ReportText(objMaster.mlTitleText_ID)
            sMasterReportName = gAcctInfo.AccountName + " - " + sReportTitle
        End If
        gAcctInfo.Title = sReportTitle

ExitHandler:
        On Error Resume Next
        objSubReport = Nothing
        vControlPtr = Nothing

        Exit Function

    End Function

    ''' <summary>
    ''' Copies the grid's text into a string array and shows it in a list report window. The grid is
    ''' used late-bound, so any object with Rows, Cols, TextMatrix and ColWidth works. Errors are
    ''' shown in a message box, and the function always returns 0.
    ''' </summary>
    Function DisplayListReport(ByRef objGrid As Object, ByRef sTitle As String) As Integer
        Try
            Dim i, j, iR As Short
            Dim osgrid As Object = objGrid
            Dim s(,) As String
            Dim vData As Object = osgrid.TextMatrix
            Dim vWidth As Object = osgrid.ColWidth
            ' Rows keep the grid's zero-based numbering while columns start at 1, so grid column 0
            ' is not copied. Example: a 3 x 4 grid fills s(0 to 2, 1 to 3).
            ReDim s(osgrid.Rows, osgrid.Cols - 1)
            If osgrid.Rows <> 0 Then
                iR = osgrid.Rows
                For i = 0 To iR - 1
                    For j = 1 To osgrid.Cols - 1
                        s(i, j) = vData(i, j)
                    Next
                Next
            End If
            Dim report As New PrintListCrystalReport(s, sTitle)
            report.ShowDialog()
            report.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Every grid cell is copied, shifted by one in both directions: grid (r, c) lands in s(r + 1,
    ''' c + 1), and row 0 and column 0 of s stay empty. An empty grid opens no window and leaves the
    ''' title unchanged. Errors go to a message box.
    ''' </summary>
    Function DisplayCompareReport(ByRef objGrid As Object) As Integer

        Try
            Dim sTitle As String, iR, iC, i As Short
            Dim s(,) As String
            Dim Data As Object

            DisplayCompareReport = 0
            Data = objGrid

            ReDim s(Data.Rows, Data.Cols)

            iC = Data.Cols
            iR = Data.Rows

            If Data.Rows <> 0 Then
                i = Data.Rows
                For iR = 0 To i - 1
                    For iC = 0 To Data.Cols - 1
                        s(iR + 1, iC + 1) = Data.get_TextMatrix(iR, iC)
                    Next
                Next

                ' The title is stored in gAcctInfo before the window opens.
                sTitle = ReportText(921)
                gAcctInfo.Title = sTitle
                Dim report As New CompareReportCode(s)
                report.Text = sTitle
                report.ShowDialog()
                report.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reads one note type into a fresh gcolReportData. It then opens the notes window with the
    ''' title for that type and the memo of the last note row.
    ''' </summary>
    Function DisplayNoteReport(ByRef iNoteType As Short) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function displays a simple datagrid with the appropriate note information
        '
        'PARAMETERS:
        '               iNoteType - Note Type to display
        '
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer
        Dim rsNotes As Object
        Dim i As Integer
        Dim iID As Integer
        Dim sReportTitle As String
        Dim sReportHeader As String
        Dim sOccurrence As String

        DisplayNoteReport = 0
        gcolReportData = New Collection

        'Read the passed type of note
        lRetVal = ReadNoteData(iNoteType, gcolReportData, CStr(iNoteType))
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6403)
        End If

        'Read the last cell of the note data into sOccurrence
        rsNotes = gcolReportData.Item(1)

        ' gcolReportData was just recreated, so item 1 is the note array. Its last cell is the
        ' memo of the last row in query order. With no notes the array is empty, the index -1
        ' raises, and the handler reports the error instead of opening the window.
        sOccurrence = rsNotes(UBound(rsNotes, 1), UBound(rsNotes, 2))
        'set the report title
        Select Case iNoteType
            ' Type 3 notes are not tied to one panel, so their title leaves out the account name.
            Case 3
                iID = 913
                sReportHeader = ReportText(iID)
                sReportTitle = sReportHeader
            Case 2
                iID = 912
                sReportHeader = ReportText(iID)
                sReportTitle = sReportHeader + " - " + gAcctInfo.AccountName
            Case 1
                iID = 911
                sReportHeader = ReportText(iID)
                sReportTitle = sReportHeader + " - " + gAcctInfo.AccountName
        End Select

        Dim report As New NotesReportsForm(sReportTitle, sReportHeader, sOccurrence, gAcctInfo)
        gAcctInfo.Title = sReportHeader
        report.Text = sReportHeader
        report.ShowDialog()
        report.Dispose()

ExitHandler:
        On Error Resume Next
        rsNotes = Nothing
        Exit Function
ErrorHandler:
        DisplayNoteReport = Err.Number

        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "DisplayNoteReport()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume
    End Function

    ''' <summary>
    ''' Converts a day number from 1 to 366 into the full month name followed by the day of that
    ''' month.
    ''' </summary>
    Function DayOfYearToMonthDay(ByVal iDay As Short) As String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function converts a day of the year
        '               to a month -- day string, (ie "Jan 1") to use
        '               as a column header and cell value.
        '
        '               Leap Year days are not included due to the
        '               value being tied to a toggle in the script file.
        '               UES does not call even a leap year until March 1 of
        '               that year and there will be no way to show holidays
        '               in February due to this UES requirement.
        'PARAMETERS:
        '               iDay -  a day (1 through 366) of the year
        'RETURNS:       Output String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim sTemp As String
        Dim aMonthDays As Object
        Dim i As Short

        'initialize return value
        DayOfYearToMonthDay = ""

        ' February has 29 days in this table, matching the 366 holiday flags, and the mapping is
        ' the same in every year. Example: day 45 gives February 14, day 60 February 29, day 61
        ' March 1, and day 366 December 31.
        aMonthDays = New Object() {31, 29, 31, 30, 31, 30, _
                         31, 31, 30, 31, 30, 31}

        'find the month and convert the day of the month
        i = 0
        ' A day above 366 runs past December, raises on the index, and returns an empty string. A
        ' day of 0 or less leaves the loop at once and is printed as a January day unchanged.
        Do While iDay > CShort(aMonthDays(i))
            iDay = CShort(iDay - CShort(aMonthDays(i)))
            i += 1
        Loop

        ' Only the month of the built date is used, and mmmm yields the full month name.
        sTemp = VB6.Format(i + 1 & "/01/01", "mmmm")
        DayOfYearToMonthDay = sTemp & " " & iDay 'output string

ExitHandler:
        On Error Resume Next

        Exit Function
ErrorHandler:
        DayOfYearToMonthDay = ""
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "DayOfYearToMonthDay()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
        Resume
    End Function

    ''' <summary>
    ''' Rebuilds the global PEG for the current account in this order: temporary data file, PIF
    ''' assembly, panel type, reset, then the PEG definition file. Each stage raises its own code
    ''' above vbObjectError: 6504 for the PIF load, 6502 for the reset and 6503 for the definition
    ''' load. The returned number therefore shows where it stopped. PEG is replaced before the first
    ''' stage, so a failure leaves it partly set up.
    ''' </summary>
    Function GetPegDefinition() As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function initliases the ObjPEG property to store the panel information for the current
        '               database of the gAcctinfo structure.  Special changing condition applies to this function.
        '               The Database connection must be properly setup, and the PanelGuid must be exactly all capital letters.
        'PARAMETERS:    None
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim lRetVal As Integer
        Dim sPEGDef, sFileName As String

        On Error GoTo ErrorHandler

        GetPegDefinition = 0

        sPEGDef = gPEGDataDir & "\" & gAcctInfo.PEGDefinition

        Dim datIntegrationObj As DatFileOperations = New DatFileOperations

        'create the temp file
        sFileName = datIntegrationObj.CreateTempDat(gAcctInfo.PanelGUID, "temp_vl_Report.dat")

        '--- Load Account Peg directly from Peg Dictionaries
        PEG = New PEGDLL.clsPEG ' Create a new Peg object

        PEG.PanelGUID = gAcctInfo.PanelGUID
        PEG.LanguageID = CInt(gLanguageID)

        'Load Pif based on PEG.PIFDefinition
        Dim strFullPath As String = System.AppDomain.CurrentDomain.BaseDirectory      ' .../bin
        ' The assembly name is the part of PIFDefinition before the first dot, and the file must
        ' sit in the application base directory. Example: a definition X.Y loads X.dll and creates
        ' type X.Y. Without a dot, IndexOf returns -1 and Substring raises.
        Dim strPIFName As String = gAcctInfo.PIFDefinition.Substring(0, gAcctInfo.PIFDefinition.IndexOf("."))

        'Create the PIFDLL name and add it to the same name holding the pif location(for single file distribution)
        Dim strPIFDLLName As String = String.Concat(strFullPath, strPIFName, ".dll")

        'Load the PIFDLL into an assembly
        Dim PIFassem As [Assembly] = [Assembly].LoadFrom(strPIFDLLName)

        'Create an instance of the PIF object and add it to the PEG
        PEG.PIF = CType(PIFassem.CreateInstance(gAcctInfo.PIFDefinition, True), NET_RpsTLB.IPifDef)

        ' CreateInstance ignores case and returns Nothing when the type is not found, which makes
        ' this LoadPIF call raise. LoadPIF reads the temporary file created above.
        lRetVal = PEG.PIF.LoadPIF(sFileName)
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6504)
        End If

        ' The panel type is set after the PIF is loaded and before Reset_Renamed.
        PEG.PIF.PanelType = CInt(gAcctInfo.PanelTypeID)
        lRetVal = PEG.Reset_Renamed()

        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6502)
        End If

        lRetVal = PEG.Load(sPEGDef)
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6503)
        End If

ExitHandler:
        On Error Resume Next

        Exit Function
ErrorHandler:
        GetPegDefinition = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "GetPegDefinition()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler

    End Function

    ''' <summary>
    ''' Replaces every ½ marker in sAddress with a carriage return alone, with no line feed, and
    ''' changes the caller's string in place. Example: A½B½C becomes A, CR, B, CR, C. A string
    ''' without the marker is left unchanged.
    ''' </summary>
    Function FormatAddress(ByRef sAddress As String) As Integer
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function moves the address in the Information
        '               page into the 4 fields it consists of using the
        '               special character (ASCII 189) for the end of field marker
        'PARAMETERS:    sAddress - the address to format
        'RETURNS:       0 - success,
        '               otherwise error
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        On Error GoTo ErrorHandler

        Dim sTemp As String
        Dim iStart As Integer, iEnd As Integer

        FormatAddress = 0

        'Find the 1-byte special character = ASCII 189 "½"
        Do
            iStart = InStr(sAddress, "½")
            ' InStr returns 0 when the marker is not found, and the string literal is converted
            ' for the comparison.
            If iStart <> "0" Then
                sAddress = Left(sAddress, iStart - 1) & vbCr & Mid(sAddress, iStart + 1)
            Else
                Exit Do
            End If
        Loop

ExitHandler:
        On Error Resume Next

        Exit Function
ErrorHandler:
        FormatAddress = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "FormatAddress()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler
    End Function

    ''' <summary>
    ''' Reads the setup values from the registry, using fixed fallbacks, and then initializes the
    ''' database object and the multistring package. gErrObj is created first so that any later
    ''' failure here can still be reported.
    ''' </summary>
    Function InitApplicationVariables() As Integer

        On Error GoTo ErrorHandler

        Dim lRetVal As Integer
        Dim lStartTime As Integer

        InitApplicationVariables = 0

        gErrObj = New ErrorObject.clsErrorObject
        With gErrObj
            .AppName = VB6.GetEXEName()
            .AppVersion = FileVersionInfo.GetVersionInfo([Assembly].GetExecutingAssembly.Location).FileBuildPart
            .AppErrorFile = VB6.GetEXEName() & ".err"
        End With

        ' The default of -1 means the value is not set. Both the default and a stored -1 become
        ' level 5, and a non-numeric value makes CShort raise.
        gWarningLevel = CShort(ReadFromRegistry("RPS", "Setup", "WarningLevel", "-1"))
        If gWarningLevel = -1 Then gWarningLevel = 5
        gErrObj.WarningLevel = gWarningLevel

        gPIFDataDir = ReadFromRegistry("RPS", "Setup", "PIFDataDir", "")
        ' An empty registry value falls back to the fixed path. The same rule applies to the
        ' export and PEG directories below.
        If gPIFDataDir = "" Then gPIFDataDir = "c:\RPS\database"

        gExportReportDir = ReadFromRegistry("RPS", "Setup", "ExportReportDir", "")
        If gExportReportDir = "" Then gExportReportDir = "c:\RPS\reports"
        ' The drive is the text up to and including the first colon. Example: c:\RPS\reports gives
        ' c:. A path without a colon gives an empty string.
        gExportReportDrive = Left(gExportReportDir, InStr(1, gExportReportDir, ":", CompareMethod.Binary))

        gPEGDataDir = ReadFromRegistry("RPS", "Setup", "PEGDefDir", "")
        If gPEGDataDir = "" Then gPEGDataDir = "c:\RPS\Pegdefs"

        ' gAppMode filters the Master_Report rows by APP_MODE in ReadMasterReportInfo. An unset
        ' value becomes 0.
        gAppMode = CShort(ReadFromRegistry("RPS", "Setup", "RPSType", "-1"))
        If gAppMode = -1 Then gAppMode = 0

        '--- intialize db object
        lRetVal = modDbObj.InitDbObj()
        ' A database object failure raises 6702 above vbObjectError and skips the multistring
        ' setup.
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6702)
        End If

        'INITIALIZE THE MULTIPLE LANGUAGE PACKAGE
        lRetVal = modLocalize.InitMultiString()
        ' ReportText and the readers above get all their captions through
        ' modLocalize.GetMultiString.
        If lRetVal <> ERROR_SUCCESS Then
            Err.Raise(vbObjectError + 6704)
        End If

ExitHandler:
        On Error Resume Next

        Exit Function
ErrorHandler:
        InitApplicationVariables = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "InitApplicationVariables()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()
        Resume ExitHandler

    End Function

    ''' <summary>
    ''' Replaces each of \ / : * ? &lt; &gt; " | with +, keeping the length. Example: a/b:c.txt
    ''' becomes a+b+c.txt. The name is passed ByVal, so the caller's copy is unchanged, and on error
    ''' the partly replaced name is returned.
    ''' </summary>
    Function ValidateFilename(ByVal sFilename As String) As String
        '+++++++++++++++++++++++++++++++++++++++++++++++++++
        'DESCRIPTION:   This function tests the passed file name for
        '               illegal characters and returns a file name that
        '               is acceptable for an NT or Windows 95 path.
        'PARAMETERS:
        '               sFilename -       name to check
        'RETURNS:       More than one "+" in copyname if illegal chars. after first "+" found
        '               +++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim sCopyName As String
        Dim sChar As String
        Dim iTemp As Integer
        Dim iMark As Integer
        'Illegal chars
        Dim sIllegal As String

        On Error GoTo ErrorHandler

        sIllegal = "\/:*?<>" & """" & "|"

        For iMark = 1 To Len(sIllegal)
            'go through each character and replace with "+"
            sChar = Mid(sIllegal, iMark, 1) 'get the char
            iTemp = InStr(1, sFilename, sChar, CompareMethod.Binary)
            While iTemp <> 0
                ' The Mid statement overwrites one character in place. The search then starts
                ' again from the beginning, and the loop ends because + is not in the illegal set.
                Mid(sFilename, iTemp) = "+"
                iTemp = InStr(1, sFilename, sChar, CompareMethod.Binary)
            End While
        Next iMark

        ValidateFilename = sFilename

ExitHandler:
        On Error Resume Next
        Exit Function

ErrorHandler:
        ValidateFilename = sFilename

        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay, , mcMODULE_NAME _
                    , "ValidateFilename()", , , , , gWarningLevel)
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()

        Resume ExitHandler

    End Function
End Module
