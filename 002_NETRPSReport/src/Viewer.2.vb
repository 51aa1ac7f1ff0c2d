' Hosts the report viewer form: it loads the account's master report list, fills a list box with
' it, and on each selection shows one detail section of the master report with its subreport bound
' to that report's data. The load handler builds the shared collection gcolMasterReports, in which
' list box index i is collection item i+1; the selection handler, the report dialog and the logo
' code all depend on that mapping. Toolbar buttons and Ctrl shortcuts both route to the same
' print, save, search, zoom, go-to and logo routines. The logo is read from a registry path into
' LogoTable, which is the master report's data source.
Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.StringComparer
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports System.Data.OleDb
Imports System.ComponentModel

Partial Public Class Viewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the master report and its data tables before the toolbar is created, so the toolbar's
    ''' click and zoom handlers always find a report object to act on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        masterReport = New Master
        PanelReportsTable = New Reportset.ReportSetDataTable
        LogoTable = New LogoDataset.LogoTableDataTable
        ' The caption set here is replaced in the load handler by the program name and account
        ' name.
        Me.Text = ReportText(557)
        SetMasterReportFields(masterReport)

        ' The toolbar is added in code, not in the designer, and docked at the top; its events are
        ' routed to OnToolbarClick and OnZoomClick.
        ToolbarReport = New ToolbarControl(True)
        ToolbarReport.Location = New System.Drawing.Point(0, 0)
        ToolbarReport.Dock = DockStyle.Top
        AddHandler ToolbarReport.OnToolbarButtonClick, AddressOf OnToolbarClick
        AddHandler ToolbarReport.OnZoom, AddressOf OnZoomClick
        Me.Controls.Add(ToolbarReport)

    End Sub

    ''' <summary>
    ''' Rebuilds the displayed report for the selected list entry: suppress everything, show the
    ''' title header and footer, fetch the data, then unhide the single detail section that matches
    ''' the data's Designer value.
    ''' </summary>
    Private Sub LBoxParam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBoxParam.SelectedIndexChanged
        Try
            ' The flag is reset on every selection, so it is true only while the appended
            ' secondary passcode entry is the selected item.
            gbSecPasscode = False
            If LBoxParam.SelectedItem = gsSecPasscode Then gbSecPasscode = True

            ' The inner loop runs once per report object and sets only the section flag, so a
            ' section with no report objects keeps its previous suppression state.
            For i As Integer = 0 To masterReport.ReportDefinition.Sections.Count - 1
                For j As Integer = 0 To masterReport.ReportDefinition.Sections(i).ReportObjects.Count - 1
                    masterReport.ReportDefinition.Sections(i).SectionFormat.EnableSuppress = True  'hide all the sections
                Next
            Next
            masterReport.Section2.SectionFormat.EnableSuppress = False  'enable visibility of titleheader
            masterReport.Section5.SectionFormat.EnableSuppress = False 'enable visibility of footer

            'Call the appropriate routine here depending on the selected Item in a List
            PanelReportsTable.Clear()

            'CHECK ON MASTERREPORT VALUE IN THE DATABASE AND CALL THE APPROPRIATE REPORT
            Dim lReportsTableSize As Long = DisplayReport(gcolMasterReports(LBoxParam.SelectedIndex + 1), PanelReportsTable)

            ' With no rows, only the title header and footer stay visible; the viewer source, tab
            ' name, page count and event log are left as they were.
            If PanelReportsTable.Rows.Count > 0 Then
                ' Only the first row's Designer value picks the layout, and it is uppercased so
                ' the match ignores case, for example "5col_FullPage" selects the five-column
                ' section.
                Dim strMaster As String = PanelReportsTable.Rows(0)("Designer").ToUpper.ToString()
                Select Case strMaster
                    Case "5COL_FULLPAGE"
                        masterReport.D_5Col_Fullpage.SectionFormat.EnableSuppress = False 'show 5column
                        masterReport.OpenSubreport("FiveColumnReport.rpt").SetDataSource(PanelReportsTable)
                    Case "2COL_HALFPAGE"
                        masterReport.DetailSection5.SectionFormat.EnableSuppress = False 'show 2colum
                        masterReport.OpenSubreport("ReportMasterTemplate.rpt").SetDataSource(PanelReportsTable)

                    Case "9COL_FULLPAGE"
                        masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress = False 'show 9column
                        masterReport.OpenSubreport("9Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                    ' Several Designer values share one subreport: 6COL_HALFPAGE and
                    ' ACRFUNCTIONLIST use the nine-column one, 10COL_FULLPAGE the eleven-column
                    ' one, and both 2COL values the master template.
                    Case "6COL_HALFPAGE" 'obsolte from 8.0
                        masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress = False 'show 9column
                        masterReport.OpenSubreport("9Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                    Case "7COL_FULLPAGE"
                        masterReport.D_7Col_Fullpage.SectionFormat.EnableSuppress = False 'show 7column
                        masterReport.OpenSubreport("7Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                    Case "2COL_FULLPAGE"
                        masterReport.DetailSection5.SectionFormat.EnableSuppress = False 'show 2colum
                        masterReport.OpenSubreport("ReportMasterTemplate.rpt").SetDataSource(PanelReportsTable)
                    Case "3COL_FULLPAGE"
                        masterReport.D_3Col_Fullpage.SectionFormat.EnableSuppress = False 'show 3column
                        masterReport.OpenSubreport("3Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                    Case "10COL_FULLPAGE"
                        masterReport.D_11Col_Fullpage.SectionFormat.EnableSuppress = False 'show 11column
                        masterReport.OpenSubreport("11Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                    Case "11COL_FULLPAGE"
                        masterReport.D_11Col_Fullpage.SectionFormat.EnableSuppress = False 'show 11column
                        masterReport.OpenSubreport("11Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                    Case "12COL_FULLPAGE"
                        masterReport.D_12Col_Fullpage.SectionFormat.EnableSuppress = False 'show 12column
                        masterReport.OpenSubreport("12Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                    Case "13COL_FULLPAGE"
                        masterReport.D_13Col_Fullpage.SectionFormat.EnableSuppress = False 'show 13column
                        masterReport.OpenSubreport("13Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                    Case "14COL_FULLPAGE"
                        masterReport.D_14Col_Fullpage.SectionFormat.EnableSuppress = False 'show 14column
                        masterReport.OpenSubreport("14Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                        'SPECIAL CASE REPORTS INCLUDED IN THIS LIST
                    Case "ACRHOLIDAYINDEXES" '5
                        masterReport.D_5Col_Fullpage.SectionFormat.EnableSuppress = False 'show 5column
                        masterReport.OpenSubreport("FiveColumnReport.rpt").SetDataSource(PanelReportsTable)
                    Case "ACRPOINTASSIGNMENTS" '6 OBSOLTE
                        masterReport.D_PointsAssignment.SectionFormat.EnableSuppress = False 'show point assignments
                        masterReport.OpenSubreport("PointAssignments.rpt").SetDataSource(PanelReportsTable)
                    Case "17COL_FULLPAGE"
                        masterReport.D_17Col_Fullpage.SectionFormat.EnableSuppress = False 'show 17column
                        masterReport.OpenSubreport("17Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                    Case "ACR9412_B1_SUB_SITECODES" '169
                        masterReport.D_9412_SUB_SiteCodes.SectionFormat.EnableSuppress = False
                        masterReport.OpenSubreport("9412_SUB_SiteCodes.rpt").SetDataSource(PanelReportsTable)
                    Case "ACR9412_B1_SUB_PASSCODES" '170
                        masterReport.D_9412_Passcodes.SectionFormat.EnableSuppress = False
                        masterReport.OpenSubreport("9412_SUB_Passcodes.rpt").SetDataSource(PanelReportsTable)
                    Case "ACRFUNCTIONLIST"
                        masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress = False
                        masterReport.OpenSubreport("9Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                End Select

                ' Runs even when the Designer value matched no case; the report then shows only
                ' the header and footer with the account fields filled.
                SetMasterReportDataFields()
                CrystalReportViewer1.ReportSource = masterReport
                'BEFORE SETTING THE NEW TITLE NAME OF THE TAB AS A TITLE MEMBER OF THE REPORT SUPPLY ITS PREVIOUS 
                'NAME OF THE TAB AND FINALLY ASSIGN THAT TITLE VALUE TO THE NEW TAB NAME
                ReplaceReportName(CrystalReportViewer1, TAB_NAME, LBoxParam.SelectedItem)
                ' TAB_NAME keeps the current entry so that the next selection can pass it to
                ' ReplaceReportName as the previous name.
                TAB_NAME = LBoxParam.SelectedItem.ToString()

                ' Depends on the viewer's child control order: control 0 is cast to the page view
                ' and control 4 to the status bar, and any other order fails the cast and ends in
                ' the Catch.
                Dim PagView As CrystalDecisions.Windows.Forms.PageView = CrystalReportViewer1.Controls(0)
                Dim geta As Integer = PagView.GetLastPageNumber
                ' totalpages is the upper bound that CallGOTO uses; it is refreshed only here.
                totalpages = geta
                Dim statuspanel As System.Windows.Forms.StatusBar = CrystalReportViewer1.Controls(4)
                Dim statbarpanelcollec As System.Windows.Forms.StatusBar.StatusBarPanelCollection
                Dim statbarpanel As System.Windows.Forms.StatusBarPanel
                statbarpanelcollec = statuspanel.Panels
                statbarpanel = statbarpanelcollec.Item(1)
                ' Writes the page count into the status bar's second panel (index 1).
                statbarpanel.Text = ReportText(586) & geta.ToString

                'Event Logging
                Dim logHashStr As String = "'" + gAcctInfo.AccountName + " - " + TAB_NAME + "' " + ReportText(1004)
                ' The log text combines the account name with the new tab name; a nonzero callback
                ' result is raised as an error.
                Dim result As Long = goClientCallback.CallBack(33S, _
                                                               String.Empty, _
                                                               logHashStr, _
                                                               gAcctInfo.PanelGUID, _
                                                               gAcctInfo.PanelTypeName, _
                                                               gAcctInfo.AccountName)
                If result <> 0 Then
                    Err.Raise(vbObjectError + 6703)
                End If
            End If
        Catch ex As Exception
            ' Every failure in this handler, including a nonzero logging result, ends here and
            ' is shown to the user.
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Startup sequence: peg definition, master report list, list box and secondary passcode entry,
    ''' report dialog, logo, and finally the first selection. Each failure raises and is shown by
    ''' the Catch, which skips the remaining steps.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bNewSecPasscode As Boolean
        Dim lNewSecPasscodeIndex As Integer
        Dim lSecPasscodeIndex As Integer
        Dim lStatus As Long

        Try
            PanelReport = New ReportMasterTemplate

            'Get the program name and assign it to the window caption
            Me.Text = ReportText(971) & " - " & gAcctInfo.AccountName

            'Get PEG definition
            lStatus = GetPegDefinition()
            ' Under Option Strict Off, any nonzero status is treated as True and raises.
            If lStatus Then
                Err.Raise(vbObjectError + 6501)
            End If

            'Get master report type info
            gcolMasterReports = New Collection
            ' The collection is 1-based; each item exposes mlListText_ID, which ReportText turns
            ' into the list label.
            lStatus = ReadMasterReportInfo(CLng(gAcctInfo.PanelTypeID), gcolMasterReports)
            If lStatus Then
                Err.Raise(vbObjectError + 6202)
            End If

            glPanelTypeID = 59
            gsListColName = Nothing
            gsListColName = New Collection

            'Build the string to look for the secondary passcode custom tab
            gsListName = GetMultiString(10678)

            'Multilingual
            gsListColName.Add("User Passcode")
            ' These are the same column name in several languages, kept together in gsListColName.
            gsListColName.Add("Code utilisateur")
            gsListColName.Add("Codice di accesso utente")
            gsListColName.Add("Användarkod")
            gsListColName.Add("Contraseñas del usuario")
            gsListColName.Add("Benutzerpincode")
            gsListColName.Add("Brukerkode")

            'Multilingual
            glSecPasscode = 147
            ' These two values are text IDs for ReportText; glSecPasscode supplies the label of
            ' the appended passcode entry.
            glTitleSecPasscode = 148

            'Check for and find the secondary passcode report (if any)
            Dim sTemp As String
            ' Every master report is added to the list box in collection order, so list index k
            ' matches collection item k+1.
            For lNewSecPasscodeIndex = 1 To gcolMasterReports.Count
                sTemp = ReportText(gcolMasterReports(lNewSecPasscodeIndex).mlListText_ID)
                LBoxParam.Items.Add(ReportText(gcolMasterReports(lNewSecPasscodeIndex).mlListText_ID)) 'Populate list box

                'Look for the secondary passcode tab
                If sTemp = gsListName Then
                    ' If several labels equal gsListName, the last one found is the one
                    ' duplicated.
                    bNewSecPasscode = True
                    lSecPasscodeIndex = lNewSecPasscodeIndex
                End If
            Next lNewSecPasscodeIndex

            'Add the secondary passcode report if there is one
            gsSecPasscode = ""
            ' The matching report is appended again at the end of the collection and gets its own
            ' list label, so the list box and the collection stay aligned; for example, with 5
            ' reports and a match at item 3, item 6 is the copy and list index 5 shows
            ' gsSecPasscode.
            If bNewSecPasscode Then
                'Add the report as the last report
                gcolMasterReports.Add(gcolMasterReports(lSecPasscodeIndex))
                'Retrieve tab title
                gsSecPasscode = ReportText(glSecPasscode)
                LBoxParam.Items.Add(gsSecPasscode)
            End If

            'Create the dialog object
            InitReportDialog()

            'Attach logo (master page)
            AttachLogotoReport()

            'Select the first list by default
            LBoxParam.SelectedIndex = 0

        Catch ex As Exception
            ' An empty report list makes SelectedIndex = 0 throw, and the message is shown here.
            MessageBox.Show(ex.Message.ToString)
        End Try


    End Sub

    'Attach logo to report (master page)
    Private Sub AttachLogotoReport()

        ' The logo path comes from the registry (RPS\Setup\LogoPath); a missing or unreadable file
        ' makes the FileStream constructor throw before any table is changed.
        Dim i As Integer

        Dim RootKey As String = "RPS"
        Dim SectionKey As String = "Setup"
        Dim KeyName As String = "LogoPath"
        Dim path As String
        Dim bw As BinaryReader
        Dim fs As FileStream
        path = ReadFromRegistry(RootKey, SectionKey, KeyName, "")

        'Attach the current logo file to the report
        fs = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
        bw = New BinaryReader(fs)
        ' LogoTable is cleared first, so it always holds exactly one row: the account address as
        ' the header text and the whole logo file as bytes.
        LogoTable.Clear()
        LogoRow = LogoTable.NewLogoTableRow
        LogoRow("Name") = gAcctInfo.Address 'Header value
        ' Reads the entire file in one call; under Option Strict Off the Long length is narrowed
        ' to Integer for ReadBytes.
        LogoRow("Image") = bw.ReadBytes(bw.BaseStream.Length) 'Logo
        LogoTable.AddLogoTableRow((LogoRow))
        fs.Close()
        bw.Close()

        ' The table name is set so it matches the name the report file expects.
        PanelTable = New PanelDetails.PanelDetailsDataTable
        PanelTable.TableName = "PanelDetailsTable" 'added to match the pfname as now we r usin d same .rpt
        PanelRow = PanelTable.NewPanelDetailsRow

        'Put some text into the Parameter field in the row, otherwise the report wont display it.
        'The accompanying subreports are now being used and they contain the data.
        PanelRow("Parameter") = ""
        ' Every field gets "--" so the header row is never empty; the real data is supplied by the
        ' subreports.
        PanelRow("Account Name") = "--"
        PanelRow("Account Number") = "--"
        PanelRow("Contact") = "--"
        PanelRow("Address") = "--"
        PanelRow("Voice Phone") = "--"
        PanelRow("Data Phone") = "--"
        PanelRow("Panel") = "--"
        PanelTable.AddPanelDetailsRow((PanelRow))

        ' Field setup, section suppression and the data source are reapplied here because this
        ' routine runs again after the logo changes; the next selection then unhides the matching
        ' detail section.
        SetMasterReportFields(masterReport)
        SetMasterReportDataFields()

        For i = 0 To masterReport.ReportDefinition.Sections.Count - 1
            For j As Integer = 0 To masterReport.ReportDefinition.Sections(i).ReportObjects.Count - 1
                masterReport.ReportDefinition.Sections(i).SectionFormat.EnableSuppress = True  'hide all the sections
            Next
        Next
        masterReport.Section2.SectionFormat.EnableSuppress = False  'enable visibility of titleheader
        masterReport.Section5.SectionFormat.EnableSuppress = False 'enable visibility of footer
        masterReport.SetDataSource(LogoTable)

    End Sub

    ''' <summary>
    ''' Fills the title header's text objects from gAcctInfo by matching each object name to an enum
    ''' member name, ignoring case; non-text objects and names that match no member are left
    ''' unchanged.
    ''' </summary>
    Private Sub SetMasterReportDataFields()
        Dim idx As Integer
        For idx = 0 To masterReport.Section2.ReportObjects.Count - 1
            If TypeOf masterReport.Section2.ReportObjects(idx) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                Dim textObj As TextObject = CType(masterReport.Section2.ReportObjects(idx), CrystalDecisions.CrystalReports.Engine.TextObject)
                Dim masterfld As String = textObj.Name.ToUpper

                Select Case masterfld
                    Case MasterReportDataFields.TextAccountNumber.ToString.ToUpper
                        textObj.Text = gAcctInfo.AccountNumber
                    Case MasterReportDataFields.TextAccountName.ToString.ToUpper
                        textObj.Text = gAcctInfo.AccountName
                    Case MasterReportDataFields.TextPanelType.ToString.ToUpper
                        textObj.Text = gAcctInfo.PanelTypeName
                    Case MasterReportDataFields.TextContact.ToString.ToUpper
                        textObj.Text = gAcctInfo.Contact
                    Case MasterReportDataFields.TextAddress.ToString.ToUpper
                        textObj.Text = gAcctInfo.Address
                    Case MasterReportDataFields.TextVoicePhone.ToString.ToUpper
                        textObj.Text = gAcctInfo.VoicePhone
                    Case MasterReportDataFields.TextDataPhone.ToString.ToUpper
                        textObj.Text = gAcctInfo.DataPhone
                    Case MasterReportDataFields.TextTitle.ToString.ToUpper
                        textObj.Text = gAcctInfo.Title
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' PEG.Destroy runs before the base class raises the Closed event.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        PEG.Destroy()
        MyBase.OnClosed(e)
    End Sub

    Private Sub BtnMultipleReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMultipleReports.Click
        Try
            'only first time we pass
            InitReportDialog()
            ' Setting the dialog to Nothing afterwards makes the next InitReportDialog call build
            ' a fresh dialog from the current collection.
            objListDialog.ShowDialog()    'as it returns NO always
            objListDialog = Nothing
        Catch erx As Exception
            MsgBox(erx.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons are matched by enum member name as a string; a button with no case does nothing.
    ''' </summary>
    Private Sub OnToolbarClick(ByVal ButtonName As tbButton)

        'BEFORE EXECUTING CHECK FOR THE STRING SAME OR NOT
        Select Case ButtonName.ToString()
            Case tbButton.Print.ToString()
                PrintReport()
            Case tbButton.SaveAs.ToString()
                SaveReport()

            Case tbButton.Search.ToString()
                SearchText()
            Case tbButton.ChangeLogo.ToString()
                ChangeMainLogo()
            Case tbButton.FirstRecord.ToString()
                CrystalReportViewer1.ShowFirstPage()
            Case tbButton.PreviousRecord.ToString()
                CrystalReportViewer1.ShowPreviousPage()
            Case tbButton.NextRecord.ToString()
                CrystalReportViewer1.ShowNextPage()
            Case tbButton.LastRecord.ToString()
                CrystalReportViewer1.ShowLastPage()
            Case tbButton.GotoRecord.ToString()
                GotoPageNumber()
            Case tbButton.MultipleReports.ToString()
                FormatMultipleReports()
        End Select
    End Sub

    ''' <summary>
    ''' Each preset maps to its percentage for the viewer; Custom opens the zoom dialog, which
    ''' reports back through CallZoom.
    ''' </summary>
    Private Sub OnZoomClick(ByVal zoomval As ZoomValue)
        Select Case zoomval
            Case zoomval.zoom300
                CallZoom(300)
            Case zoomval.zoom200
                CallZoom(200)
            Case zoomval.zoom150
                CallZoom(150)
            Case zoomval.zoom400
                CallZoom(400)
            Case zoomval.zoom100
                CallZoom(100)
            Case zoomval.zoom75
                CallZoom(75)
            Case zoomval.zoom50
                CallZoom(50)
            Case zoomval.zoom25
                CallZoom(25)
            Case zoomval.Custom
                ZoomReport()

        End Select

    End Sub


    Private Sub PrintReport()
        Try
            CrystalReportViewer1.PrintReport()

            'Event Logging
            Dim logHashStr As String = "'" + gAcctInfo.AccountName + " - " + gAcctInfo.Title + "' " + ReportText(1001) + " Printer"
            ' A log entry is made only after PrintReport returns without throwing.
            Dim result As Long = goClientCallback.CallBack(34S, _
                                                           String.Empty, _
                                                           logHashStr, _
                                                           gAcctInfo.PanelGUID, _
                                                           gAcctInfo.AccountName)
            ' A nonzero result raises, and the Catch shows it, as it does any printing error.
            If result <> 0 Then
                Err.Raise(vbObjectError + 6703)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub ChangeMainLogo()
        ' Displays an OpenFileDialog so the user can select a logo.
        Dim logofile As String = ""
        Dim openDlg As New OpenFileDialog()
        openDlg.Filter = ReportText(584)
        openDlg.Title = ReportText(585)
        Dim logo As System.Drawing.Image

        ' Cancelling the dialog leaves the registry and the report as they are.
        If openDlg.ShowDialog() = DialogResult.OK Then
            ' Loading the file checks that it is an image; a file that is not an image throws
            ' here, before the registry is changed. Disposing at once releases the file so it can
            ' be reopened as bytes.
            logo = Image.FromFile(openDlg.FileName)
            logo.Dispose()
            WriteToRegistry("RPS", "Setup", "LogoPath", openDlg.FileName)
            'Reattach logo to report
            AttachLogotoReport()
            ' Re-running the selection handler is needed because AttachLogotoReport suppresses
            ' every section again; it restores the current detail section and subreport. The
            ' handler does not use its event argument, so Nothing is accepted.
            LBoxParam_SelectedIndexChanged(Me, Nothing)
            'Refresh report
            CrystalReportViewer1.ReportSource = masterReport
        End If
    End Sub

    Private Sub GotoPageNumber()
        ' Each call creates a new dialog and attaches the handler to that instance only, so a
        ' handler is never attached twice to the same dialog.
        gotoPageObj = New GOTOPage
        AddHandler gotoPageObj.OnGoto, AddressOf CallGOTO
        gotoPageObj.ShowDialog()
    End Sub

    Private Sub ZoomReport()
        customZoomObj = New Zoom
        AddHandler customZoomObj.OnZoom, AddressOf CallZoom
        customZoomObj.ShowDialog()
    End Sub

    Private Sub SearchText()
        searchtextObj = New SearchText
        AddHandler searchtextObj.OnSearch, AddressOf CallSearch
        searchtextObj.ShowDialog()
    End Sub

    Private Sub FormatMultipleReports()
        InitReportDialog()
        objListDialog.ShowDialog()
        objListDialog = Nothing
    End Sub

    Private Sub CallSearch(ByVal str As String)
        ' SearchForText returns False when the text is not found, and the user then gets an
        ' information message.
        If Not CrystalReportViewer1.SearchForText(str.ToString) Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub CallZoom(ByVal zoomval As Integer)
        CrystalReportViewer1.Zoom(zoomval)
    End Sub

    Private Sub CallGOTO(ByVal pagenum As Integer)
        ' Requests past the last page are clamped; for example, with totalpages = 12, asking for
        ' page 20 shows page 12. Page numbers of zero or below are passed through unchanged.
        If pagenum <= totalpages Then
            CrystalReportViewer1.ShowNthPage(pagenum)
        ElseIf pagenum > totalpages Then
            CrystalReportViewer1.ShowNthPage(totalpages)
        End If
    End Sub

    Private Sub MenuItemCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZoomReport()
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Only key-down messages are handled; for any other message the function returns the
        ' default Boolean value, False.
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_SYSKEYDOWN Then
            Select Case keyData
                Case Keys.Control Or Keys.P
                    PrintReport()
                    ' Returning True marks the key as handled, so the shortcut does not reach
                    ' other controls.
                    Return True
                Case Keys.Control Or Keys.S
                    SaveReport()
                    Return True
                Case Keys.Control Or Keys.C
                    ChangeMainLogo()
                    Return True
                Case Keys.Control Or Keys.Z
                    ZoomReport()
                    Return True
                Case Keys.Control Or Keys.M
                    FormatMultipleReports()
                    Return True
                Case Keys.Control Or Keys.F
                    SearchText()
                    Return True
                Case Keys.Control Or Keys.I
                    CrystalReportViewer1.ShowFirstPage()
                    Return True
                Case Keys.Control Or Keys.R
                    CrystalReportViewer1.ShowPreviousPage()
                    Return True
                Case Keys.Control Or Keys.N
                    CrystalReportViewer1.ShowNextPage()
                    Return True
                Case Keys.Control Or Keys.L
                    CrystalReportViewer1.ShowLastPage()
                    Return True
                Case Keys.Control Or Keys.G
                    GotoPageNumber()
                    Return True
            End Select
            ' Keys with no shortcut go to the base handling.
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    Public Sub InitReportDialog()
        Dim idx As Integer
        ' The dialog is built only while objListDialog is Nothing; callers reset it after use, so
        ' it is rebuilt on each use.
        If objListDialog Is Nothing Then
            objListDialog = New ReportsListDialog

            For idx = 1 To gcolMasterReports.Count
                'Populate Dialog if not existing for 1st time 
                Dim isSecPasscode As Boolean = (idx = gcolMasterReports.Count)
                Dim sTemp As String = ReportText(gcolMasterReports(idx).mlListText_ID)

                If isSecPasscode And sTemp = gsListName Then
                    objListDialog.ChkListBoxCollection.Items.Add(gsSecPasscode)
                Else
                    objListDialog.ChkListBoxCollection.Items.Add(ReportText(gcolMasterReports(idx).mlListText_ID))
                End If

            Next
        End If
    End Sub

    Private Sub LBoxParam_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBoxParam.MouseMove
        Dim i As Integer
        Dim itemText As String = ""
        ' IndexFromPoint returns -1 when the pointer is not over an item; the tooltip is then set
        ' to the empty string, which clears it.
        i = LBoxParam.IndexFromPoint(e.Location)

        If i >= 0 And i < LBoxParam.Items.Count Then
            itemText = LBoxParam.Items(i).ToString
            ToolTip1.SetToolTip(Me.LBoxParam, itemText)
        Else
            ToolTip1.SetToolTip(Me.LBoxParam, itemText)
        End If
    End Sub
End Class
