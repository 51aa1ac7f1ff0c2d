' Shows one note as a single-row Crystal report in a viewer. The row is filled from the
' constructor's strings, the shared account fields in gAcctInfo and, when enabled, a logo file
' whose path is kept in the registry. The four-argument constructor creates the report object and
' data table, sets label text or the customized header layout, and adds the toolbar. The viewer's
' Load handler then builds and binds the row and stores the page count that page jumps are clamped
' to. Toolbar events and Ctrl shortcuts both route to the same print, save, search, zoom,
' navigation and customize methods, and closing the form resets the shared globals.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Public Class NotesReportsForm
#Region "Declare Varibles"
    Private WindowText As String
    ''' <summary>
    ''' Goes into the NoteType column of the report row, both on load and when the logo is changed.
    ''' </summary>
    Private NotesReportText As String
    ''' <summary>
    ''' Goes into the NoteText column of the report row, both on load and when the logo is changed.
    ''' </summary>
    Private NotesText As String
    ''' <summary>
    ''' Created in the four-argument constructor and bound to the viewer. The header-layout passes
    ''' and the default-height capture read and change its sections.
    ''' </summary>
    Private NotesReport As NotesReport
    Private indexCol As Integer
    ''' <summary>
    ''' Holds the one row the report prints. ChangeMainLogo clears it before adding a rebuilt row,
    ''' so the table never holds two rows at once.
    ''' </summary>
    Private noteTable As NotesReportData.Notes_ReportDataTable
    ''' <summary>
    ''' The row most recently built. It is replaced, not edited, each time the data is rebuilt.
    ''' </summary>
    Private noteRow As NotesReportData.Notes_ReportRow
    Private ToolbarNotesReport As ToolbarControl
    ''' <summary>
    ''' The dialog fields are each set to a new instance every time their dialog opens, and that
    ''' instance is disposed after ShowDialog returns.
    ''' </summary>
    Private searchtextObj As SearchText
    Private customZoomObj As Zoom
    Private gotoPageObj As GOTOPage
    Private objEditAccountInformation As EditAccountInformation
    ''' <summary>
    ''' Last page number read from the viewer's page view after binding. CallGOTO clamps requested
    ''' pages to it, and Customize refreshes it.
    ''' </summary>
    Dim totalpages As Integer
    ''' <summary>
    ''' Window message ids checked in ProcessCmdKey, so shortcuts act only on key-down messages,
    ''' including those sent while Alt is held.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    'Stores the Selected Panel
    Public sPanelID As String

    'Stores the type of note
    Public NoteType As Short
#End Region

#Region "Constructor(s)"
    ''' <summary>
    ''' Runs only the designer setup. NotesReport, noteTable and the toolbar stay unset, and only
    ''' the four-argument constructor prepares them for the viewer's Load handler.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Stores the caption, note type and note text, then creates the report and the empty table
    ''' before any label pass reads the report's sections.
    ''' </summary>
    Public Sub New(ByVal pWindowText As String, ByVal pReportText As String, ByVal pNotesText As String, ByRef gAcctInfo As clsAccountInfo)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        WindowText = pWindowText
        NotesReportText = pReportText
        NotesText = pNotesText
        NotesReport = New NotesReport
        ' The report object must exist before this call and before the label passes below, which
        ' walk its Section2 objects.
        SetMainListReportFields(NotesReport)
        noteTable = New NotesReportData.Notes_ReportDataTable

        ' With account info hidden, the logo is forced on and the customize pass runs. That pass
        ' moves header objects by gHeaderHeight and suppresses the labels whose flags are false.
        ' Otherwise only the label text is set.
        If Not gDisplayAccountInfo Then
            gDisplayLogo = True
            SetNotesReportFieldNamesOnCustomize()
        Else
            SetNotesReportFieldNames()
        End If


        ' Docked at the top of the form. Its button and zoom events are the only link from the
        ' toolbar back to this form.
        ToolbarNotesReport = New ToolbarControl(False)

        ToolbarNotesReport.Dock = System.Windows.Forms.DockStyle.Top
        AddHandler ToolbarNotesReport.OnToolbarButtonClick, AddressOf OnToolbarClick
        AddHandler ToolbarNotesReport.OnZoom, AddressOf OnZoomClick

        Me.Controls.Add(ToolbarNotesReport)

    End Sub
#End Region

    'UPGRADE_WARNING: Event CrystalReportViewer1.Load may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub CrystalReportViewer1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles CrystalNotesReport.Load

        GetCustomTextDetails()
        ' Column names are passed as strings, so a column renamed in NotesReportData fails only
        ' when this line runs. The same set of columns is written again in ChangeMainLogo, and
        ' both places must stay in step.
        noteRow = noteTable.NewNotes_ReportRow
        noteRow.Item("NoteText") = NotesText
        noteRow.Item("NoteType") = NotesReportText
        noteRow.Item("AcNo") = gAcctInfo.AccountNumber
        noteRow.Item("AcName") = gAcctInfo.AccountName
        noteRow.Item("Contact") = gAcctInfo.Contact
        noteRow.Item("Address") = gAcctInfo.Address
        noteRow.Item("VoicePhone") = gAcctInfo.VoicePhone
        noteRow.Item("DataPhone") = gAcctInfo.DataPhone
        noteRow.Item("PanelType") = gAcctInfo.PanelTypeName
        'This function is used to set the default Account Info
        EditAccountInformationDefault()


        ' The logo path comes from RPS/Setup/LogoPath with an empty default. If no file exists at
        ' that path, the Logo column stays unset and the report prints without an image.
        If (gDisplayLogo) Then
            Dim sKey As String = "RPS"
            Dim sSection As String = "Setup"
            Dim sRegEntry As String = "LogoPath"
            Dim sDefault As String = ""
            Dim sPath As String = ReadFromRegistry(sKey, sSection, sRegEntry, sDefault)
            If System.IO.File.Exists(sPath) Then
                Dim mystream As IO.FileStream
                Dim mybinaryreader As IO.BinaryReader
                mystream = New IO.FileStream(sPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                mybinaryreader = New IO.BinaryReader(mystream)
                ' Reads the whole file in one call. The Long stream length is narrowed to the
                ' Integer count ReadBytes takes, which Option Strict Off allows without a cast.
                noteRow.Item("Logo") = mybinaryreader.ReadBytes(mybinaryreader.BaseStream.Length)
                mystream.Close()
                mybinaryreader.Close()
            End If
        End If

        ' The row must be in the table before SetDataSource, or the report binds to an empty
        ' table.
        noteTable.AddNotes_ReportRow(noteRow)
        NotesReport.SetDataSource(noteTable)
        ' Hides the viewer's child control at index 2. This line, and the casts of indexes 0 and 5
        ' below, depend on the viewer's fixed child order.
        CrystalNotesReport.Controls(2).Visible = False
        CrystalNotesReport.ReportSource = NotesReport

        Dim pageview As CrystalDecisions.Windows.Forms.PageView
        pageview = CType(CrystalNotesReport.Controls(0), CrystalDecisions.Windows.Forms.PageView)
        Dim pagecount As Integer
        ' Read after ReportSource is assigned, because the page view has no pages before that. The
        ' value is kept in totalpages for CallGOTO.
        pagecount = pageview.GetLastPageNumber()
        totalpages = pagecount

        ' This pass sets label text only. Any suppression chosen by the customize pass in the
        ' constructor is left as it was.
        SetNotesReportFieldNames()
        CrystalNotesReport.RefreshReport()

        Dim oStatusBar As System.Windows.Forms.StatusBar
        Dim StatusPanels As System.Windows.Forms.StatusBar.StatusBarPanelCollection
        Dim StatusPnl As System.Windows.Forms.StatusBarPanel
        oStatusBar = CType(CrystalNotesReport.Controls(5), System.Windows.Forms.StatusBar)
        StatusPanels = oStatusBar.Panels
        StatusPnl = StatusPanels.Item(1)
        ' The page count is appended straight after the looked-up text. For example, a three-page
        ' report shows that text followed by "3" in status panel 1.
        StatusPnl.Text = ReportText(586) & pagecount.ToString

    End Sub
    ''' <summary>
    ''' Walks every object in Section2. Each text object whose upper-cased name matches an
    ''' upper-cased NotesReportFields member name gets its text. Other object types and names that
    ''' match no member are left untouched.
    ''' </summary>
    Private Sub SetNotesReportFieldNames()
        Dim lIndex As Integer
        For lIndex = 0 To (NotesReport.Section2.ReportObjects.Count - 1)
            If TypeOf NotesReport.Section2.ReportObjects.Item(lIndex) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                Dim objTextObject As CrystalDecisions.CrystalReports.Engine.TextObject
                objTextObject = CType(NotesReport.Section2.ReportObjects.Item(lIndex), CrystalDecisions.CrystalReports.Engine.TextObject)
                Select Case objTextObject.Name.ToUpper()
                    Case NotesReportFields.TextLabelAccountNumber.ToString().ToUpper
                        objTextObject.Text = ReportText(565)
                    Case NotesReportFields.TextLabelAccountName.ToString().ToUpper
                        objTextObject.Text = ReportText(566)
                    Case NotesReportFields.TextLabelPanelType.ToString().ToUpper
                        objTextObject.Text = ReportText(567)
                    Case NotesReportFields.TextLabelCount.ToString().ToUpper
                        objTextObject.Text = ReportText(568)
                    Case NotesReportFields.TextLabelAddress.ToString().ToUpper
                        objTextObject.Text = ReportText(569)
                    Case NotesReportFields.TextLabelVoicePhone.ToString().ToUpper
                        objTextObject.Text = ReportText(570)
                    Case NotesReportFields.TextLabelDataPhone.ToString().ToUpper
                        objTextObject.Text = ReportText(571)
                    Case NotesReportFields.TextLabelNotesText.ToString().ToUpper
                        ' An account name of exactly "---" picks the other heading. The same test
                        ' decides the print description in PrintReport.
                        If gAcctInfo.AccountName = "---" Then ' Asset Names...
                            objTextObject.Text = ReportText(913)
                        Else ' Panel Information...
                            objTextObject.Text = ReportText(912)
                        End If
                    Case NotesReportFields.CustomText1.ToString().ToUpper
                        ' The three custom header lines are copied straight from gAcctInfo with no
                        ' lookup.
                        objTextObject.Text = gAcctInfo.CustomText1
                    Case NotesReportFields.CustomText2.ToString().ToUpper
                        objTextObject.Text = gAcctInfo.CustomText2
                    Case NotesReportFields.CustomText3.ToString().ToUpper
                        objTextObject.Text = gAcctInfo.CustomText3
                End Select
            End If
        Next lIndex
    End Sub
    Private Sub OnToolbarClick(ByVal ButtonName As tbButton)

        ' Matches by the enum member's name, so the result is the same as comparing the values.
        ' Buttons with no case here do nothing.
        Select Case ButtonName.ToString()
            Case tbButton.Print.ToString
                PrintReport()
            Case tbButton.SaveAs.ToString
                SaveReport()
            Case tbButton.Search.ToString
                ' Me. makes the call name this method, which shares its name with the SearchText
                ' dialog type.
                Me.SearchText()
            Case tbButton.ChangeLogo.ToString
                ChangeMainLogo()
            Case tbButton.FirstRecord.ToString
                CrystalNotesReport.ShowFirstPage()
            Case tbButton.PreviousRecord.ToString
                CrystalNotesReport.ShowPreviousPage()
            Case tbButton.NextRecord.ToString
                CrystalNotesReport.ShowNextPage()
            Case tbButton.LastRecord.ToString
                CrystalNotesReport.ShowLastPage()
            Case tbButton.GotoRecord.ToString
                GotoPageNumber()
            Case tbButton.Customize.ToString
                Customize()
        End Select
    End Sub

    Private Sub GotoPageNumber()

        ' The handler is attached to a new dialog each time, so one choice triggers one jump.
        ' OnGoto is raised while the modal dialog is open, and the dialog is disposed once it
        ' closes.
        gotoPageObj = New GOTOPage
        AddHandler gotoPageObj.OnGoto, AddressOf CallGOTO
        gotoPageObj.ShowDialog()
        gotoPageObj.Dispose()
    End Sub
    Private Sub CallGOTO(ByVal pagenum As Integer)
        ' Clamps only from above. With totalpages = 3, a request for 7 shows page 3 and a request
        ' for 2 shows page 2. Zero or negative values are passed to the viewer unchanged.
        If Not (pagenum > totalpages) Then
            CrystalNotesReport.ShowNthPage(pagenum)
        ElseIf (pagenum > totalpages) Then
            CrystalNotesReport.ShowNthPage(totalpages)
        End If

    End Sub

    Private Sub ZoomReport()

        ' Opens the custom-percentage dialog. The value it raises goes straight to CallZoom with
        ' no range check here.
        customZoomObj = New Zoom
        AddHandler customZoomObj.OnZoom, AddressOf CallZoom
        customZoomObj.ShowDialog()
        customZoomObj.Dispose()

    End Sub

    Private Sub SearchText()
        ' New SearchText here names the dialog type, not this method.
        searchtextObj = New SearchText
        AddHandler searchtextObj.OnSearch, AddressOf CallSearch

        searchtextObj.ShowDialog()
        searchtextObj.Dispose()
    End Sub

    Private Sub CallSearch(ByVal str As String)

        ' SearchForText returns False when there is no match from the current position. Only that
        ' case shows a message.
        If CrystalNotesReport.SearchForText(str.ToString) = False Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    Private Sub OnZoomClick(ByVal zoomval As ZoomValue)
        ' Each preset maps to its percentage, for example zoom75 to 75. Custom opens the dialog,
        ' and any other value does nothing.
        Select Case zoomval
            Case ZoomValue.zoom300
                CallZoom(300)
            Case ZoomValue.zoom200
                CallZoom(200)
            Case ZoomValue.zoom150
                CallZoom(150)
            Case ZoomValue.zoom400
                CallZoom(400)
            Case ZoomValue.zoom100
                CallZoom(100)
            Case ZoomValue.zoom75
                CallZoom(75)
            Case ZoomValue.zoom50
                CallZoom(50)
            Case ZoomValue.zoom25
                CallZoom(25)
            Case ZoomValue.Custom
                ZoomReport()

        End Select
    End Sub
    Private Sub CallZoom(ByVal zoomval As Integer)
        CrystalNotesReport.Zoom(zoomval)
    End Sub
    Private Sub ChangeMainLogo()
        Dim sImagePath As String = ""
        Dim imgFile As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        ' The file filter and the title come from ReportText lookups.
        imgFile.Filter = ReportText(584)
        imgFile.Title = ReportText(585)

        If imgFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Loads the file as an image before anything is saved. For a file that is not a
            ' readable image the error is shown, and the registry keeps the old path.
            Try
                Dim bmp As Image = Drawing.Image.FromFile(imgFile.FileName)
                bmp.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
            ' Reached only after the image loads, so the registry path changes only for a file
            ' that opens as an image. The next load of the form reads this path.
            WriteToRegistry("RPS", "Setup", "LogoPath", imgFile.FileName)
            sImagePath = imgFile.FileName
            ' The table is emptied and rebound before the new row is built. If any step in the Try
            ' below fails, the report stays bound to an empty table.
            noteTable.Clear()
            NotesReport.SetDataSource(noteTable)
            Dim mystream As System.IO.FileStream = Nothing
            Dim mybinaryreader As System.IO.BinaryReader = Nothing
            Try
                mystream = New System.IO.FileStream(sImagePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                mybinaryreader = New System.IO.BinaryReader(mystream)
                noteRow = noteTable.NewNotes_ReportRow
                noteRow.Item("NoteText") = NotesText
                noteRow.Item("NoteType") = NotesReportText
                noteRow.Item("AcNo") = gAcctInfo.AccountNumber
                noteRow.Item("AcName") = gAcctInfo.AccountName
                noteRow.Item("Contact") = gAcctInfo.Contact
                noteRow.Item("Address") = gAcctInfo.Address
                noteRow.Item("VoicePhone") = gAcctInfo.VoicePhone
                noteRow.Item("DataPhone") = gAcctInfo.DataPhone
                noteRow.Item("PanelType") = gAcctInfo.PanelTypeName
                ' Unlike the Load handler, the logo is always read from the chosen file here,
                ' whatever gDisplayLogo holds.
                noteRow.Item("Logo") = mybinaryreader.ReadBytes(mybinaryreader.BaseStream.Length)
                noteTable.AddNotes_ReportRow(noteRow)
                NotesReport.SetDataSource(noteTable)
                CrystalNotesReport.ReportSource = NotesReport
                ' The label pass runs again after rebinding so the label text is written onto the
                ' bound report.
                SetNotesReportFieldNames()
                CrystalNotesReport.RefreshReport()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' Closes whichever of the two objects was opened, including when the read or bind
                ' fails after the stream opens.
                If mystream IsNot Nothing Then mystream.Close()
                If mybinaryreader IsNot Nothing Then mybinaryreader.Close()
            End Try
        End If

    End Sub

    Private Sub SaveReport()

        ' Any nonzero result from ExportReports is raised as an error, and the error jumps to
        ' ErrLabel.
        Dim llErrNum As Long

        On Error GoTo ErrLabel
        llErrNum = ExportReports
        If (llErrNum) Then
            'UPGRADE_WARNING:263169f1-7884-4fa2-90aa-0b990bb85694 has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="Err"'
            Err.Raise(-2147215301)

        End If

        ' On the success path, this clears the handler and leaves before ErrLabel, so nothing is
        ' logged.
        On Error Resume Next
        Exit Sub

' Records the error number with a timestamp, the procedure name string and gWarningLevel, then
' shows the message and writes the log entry.
ErrLabel:
        'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With gErrObj
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj.Add(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , "mcMODULE_NAME", "SaveAs()", , , , , gWarningLevel)
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .AddlText = ""
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj.MsgBox. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .MsgBox_Renamed()
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj.LogError. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object gErrObj. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .LogError()
        End With


    End Sub

#Region "Shortcut Keys"

    ''' <summary>
    ''' keyData holds the modifier and the key together, so each case matches only Ctrl plus that
    ''' letter. Handled shortcuts return True so the viewer does not get the key too. Unmatched
    ''' key-down keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_SYSKEYDOWN Then
            Select Case keyData
                Case Keys.Control Or Keys.P
                    Call PrintReport()
                    Return True
                Case Keys.Control Or Keys.S
                    Call SaveReport()
                    Return True
                Case Keys.Control Or Keys.C
                    ' Ctrl+C opens Customize, not a copy action, because the form takes the key
                    ' before any child control sees it.
                    Call Customize()
                    Return True
                Case Keys.Control Or Keys.Z
                    ' Ctrl+Z opens the custom zoom dialog, not a preset.
                    Call ZoomReport()
                    Return True
                Case Keys.Control Or Keys.F
                    Call SearchText()
                    Return True
                Case Keys.Control Or Keys.I
                    CrystalNotesReport.ShowFirstPage()
                    Return True
                Case Keys.Control Or Keys.R
                    CrystalNotesReport.ShowPreviousPage()
                    Return True
                Case Keys.Control Or Keys.N
                    CrystalNotesReport.ShowNextPage()
                    Return True
                Case Keys.Control Or Keys.L
                    CrystalNotesReport.ShowLastPage()
                    Return True
                Case Keys.Control Or Keys.G
                    GotoPageNumber()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        End If
    End Function

#End Region

    Private Sub NotesReportsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Passes the viewer and the form caption to ReplaceReportName. Customize repeats the same
        ' call after it rebinds the report.
        ReplaceReportName(Me.CrystalNotesReport, "", Me.Text)
    End Sub

#Region "Customize"
    Private Sub Customize()

        ' Follows the same dialog pattern as the other dialogs. A refresh from the dialog arrives
        ' through CallEditAccountInformation while the dialog is still open.
        objEditAccountInformation = New EditAccountInformation
        AddHandler objEditAccountInformation.OnEditAccountInformation, AddressOf CallEditAccountInformation
        objEditAccountInformation.ShowDialog()
        objEditAccountInformation.Dispose()

    End Sub

    ''' <summary>
    ''' Does nothing unless the dialog asks for a refresh.
    ''' </summary>
    Private Sub CallEditAccountInformation(ByVal refresh As Boolean)

        If refresh Then
            ' With account info turned off, all seven field flags are cleared, so the customize
            ' pass suppresses every account label, its field and the box.
            If Not gDisplayAccountInfo Then
                gAccountName = False
                gAccountNumber = False
                gAddress = False
                gContact = False
                gDataPhone = False
                gPanelType = False
                gVoicePhone = False
            End If

            ' The layout is applied again to the same report object, so positions move by
            ' gHeaderHeight on top of earlier shifts.
            SetMainListReportFields(NotesReport)
            SetNotesReportFieldNamesOnCustomize()
            'Setting Report Source.

            CrystalNotesReport.ReportSource = NotesReport
            ReplaceReportName(CrystalNotesReport, "", Me.Text)
            Dim pageview As CrystalDecisions.Windows.Forms.PageView

            ' The page count is read again because the changed header can change the number of
            ' pages. CallGOTO then clamps against the new count.
            pageview = CType(CrystalNotesReport.Controls(0), CrystalDecisions.Windows.Forms.PageView)
            Dim pagecount As Integer
            pagecount = pageview.GetLastPageNumber()
            totalpages = pagecount

ResumePoint:
            On Error Resume Next
            Exit Sub
            Resume ResumePoint
        End If
    End Sub

    ''' <summary>
    ''' Resets the shared globals this form and the customize pass read, so the next report starts
    ''' from their reset values.
    ''' </summary>
    Private Sub OnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ResetGlobalVariables()

    End Sub
    ''' <summary>
    ''' Runs only while gLoadFirstTime is False. It captures the report's header, footer and detail
    ''' heights, its margins and its page content height into globals. The header and footer heights
    ''' are then copied as both defaults and previous values.
    ''' </summary>
    Private Sub EditAccountInformationDefault()
        'Instantiate the variables with the default height values

        If Not gLoadFirstTime Then
            EnableAccountInfoDetails()
            If Me.NotesReport IsNot Nothing Then
                gHeaderHeight = NotesReport.Section2.Height
                gFooterHeight = NotesReport.Section5.Height
                gDetailSection = NotesReport.Section3.Height
                gTopMargin = NotesReport.PrintOptions.PageMargins.topMargin
                gBottomMargin = NotesReport.PrintOptions.PageMargins.bottomMargin
                gPageHeight = NotesReport.PrintOptions.PageContentHeight
            End If
            ' If NotesReport is Nothing, these copies take whatever the globals already held.
            gDefaultHeaderHeight = gHeaderHeight
            gDefaultFooterHeight = gFooterHeight
            gHeaderPrevVal = gHeaderHeight
            gFooterPrevVal = gFooterHeight
        End If

    End Sub
    ''' <summary>
    ''' Moves Box1, Logo1 and every text and field object in Section2 by gHeaderHeight. For example,
    ''' -200 moves a label at Top 500 to 300, and 150 moves it to 650. Offsets are added to the
    ''' current positions, so each call on the same report shifts the objects again. Each label's
    ''' visibility follows its flag.
    ''' </summary>
    Private Sub SetNotesReportFieldNamesOnCustomize()
        Dim lIndex As Integer
        Dim txt As CrystalDecisions.CrystalReports.Engine.TextObject
        Dim fld As CrystalDecisions.CrystalReports.Engine.FieldObject
        Dim Line1 As CrystalDecisions.CrystalReports.Engine.BoxObject
        Line1 = CType(NotesReport.Section2.ReportObjects.Item("Box1"), CrystalDecisions.CrystalReports.Engine.BoxObject)
        Line1.Top = Line1.Top + gHeaderHeight
        Line1.Bottom = Line1.Bottom + gHeaderHeight
        ' The box stays visible when at least one account field flag is set, and is suppressed
        ' when none are.
        If (gAccountName Or gAccountNumber Or gAddress Or gPanelType Or gContact Or gAddress Or gVoicePhone Or gDataPhone) = True Then
            Line1.ObjectFormat.EnableSuppress = False
        Else
            Line1.ObjectFormat.EnableSuppress = True
        End If
        Dim Logo1 As CrystalDecisions.CrystalReports.Engine.BlobFieldObject
        Logo1 = CType(NotesReport.Section2.ReportObjects.Item("Logo1"), CrystalDecisions.CrystalReports.Engine.BlobFieldObject)
        Logo1.Top = NotesReport.Section2.ReportObjects.Item("Logo1").Top + gHeaderHeight
        ' The logo is hidden or shown from gDisplayLogo, whether or not the Logo column holds
        ' data.
        If gDisplayLogo = True Then
            Logo1.ObjectFormat.EnableSuppress = False
        Else
            Logo1.ObjectFormat.EnableSuppress = True
        End If
        For lIndex = 0 To NotesReport.Section2.ReportObjects.Count - 1

            If TypeOf NotesReport.Section2.ReportObjects.Item(lIndex) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                txt = CType(NotesReport.Section2.ReportObjects.Item(lIndex), CrystalDecisions.CrystalReports.Engine.TextObject)
                txt.Top = txt.Top + gHeaderHeight

                Select Case txt.Name.ToUpper()
                    Case NotesReportFields.TextLabelAccountNumber.ToString().ToUpper
                        ' Each label is paired with a data field found by a fixed name. The label
                        ' and its field are suppressed or shown together, and the label text is
                        ' set only when it is shown.
                        fld = CType(NotesReport.Section2.ReportObjects.Item("AcNo1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gAccountNumber Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(565)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    Case NotesReportFields.TextLabelAccountName.ToString().ToUpper
                        fld = CType(NotesReport.Section2.ReportObjects.Item("AcName1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gAccountName Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(566)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    Case NotesReportFields.TextLabelPanelType.ToString().ToUpper
                        fld = CType(NotesReport.Section2.ReportObjects.Item("PanelType1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gPanelType Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(567)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    ' TextLabelCount is paired with Contact1 and controlled by gContact.
                    Case NotesReportFields.TextLabelCount.ToString().ToUpper
                        fld = CType(NotesReport.Section2.ReportObjects.Item("Contact1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gContact Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(568)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    Case NotesReportFields.TextLabelAddress.ToString().ToUpper
                        fld = CType(NotesReport.Section2.ReportObjects.Item("Address1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gAddress = True Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(569)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    Case NotesReportFields.TextLabelVoicePhone.ToString().ToUpper
                        fld = CType(NotesReport.Section2.ReportObjects.Item("VoicePhone1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gVoicePhone Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(570)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    Case NotesReportFields.TextLabelDataPhone.ToString().ToUpper
                        fld = CType(NotesReport.Section2.ReportObjects.Item("DataPhone1"), CrystalDecisions.CrystalReports.Engine.FieldObject)
                        If gDataPhone Then
                            txt.ObjectFormat.EnableSuppress = False
                            fld.ObjectFormat.EnableSuppress = False

                            txt.Text = ReportText(571)
                        Else
                            txt.ObjectFormat.EnableSuppress = True
                            fld.ObjectFormat.EnableSuppress = True

                        End If
                    Case NotesReportFields.TextLabelNotesText.ToString().ToUpper
                        If gAcctInfo.AccountName = "---" Then ' Asset Names...
                            txt.Text = ReportText(913)
                        Else ' Panel Information...
                            txt.Text = ReportText(912)
                        End If
                    Case NotesReportFields.CustomText1.ToString().ToUpper
                        txt.Text = gAcctInfo.CustomText1
                    Case NotesReportFields.CustomText2.ToString().ToUpper
                        txt.Text = gAcctInfo.CustomText2
                    Case NotesReportFields.CustomText3.ToString().ToUpper
                        txt.Text = gAcctInfo.CustomText3
                End Select

            ElseIf TypeOf NotesReport.Section2.ReportObjects.Item(lIndex) Is CrystalDecisions.CrystalReports.Engine.FieldObject Then
                fld = CType(NotesReport.Section2.ReportObjects.Item(lIndex), CrystalDecisions.CrystalReports.Engine.FieldObject)
                fld.Top = fld.Top + gHeaderHeight
            End If
        Next

        ' The section shrinks only for a negative offset. A positive offset moves objects down
        ' without making the section taller.
        If gHeaderHeight < 0 Then
            NotesReport.Section2.Height = NotesReport.Section2.Height + gHeaderHeight
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Prints, then reports the print to the host through the client callback. Errors from either
    ''' step end in the Catch, which shows them.
    ''' </summary>
    Private Sub PrintReport()
        Dim PrintErr As Long
        Dim sDocument As String
        Try
            CrystalNotesReport.PrintReport()
            ' Builds the document description for the callback. For an account name of "---", the
            ' name is left out, for example "'T' <text> Printer". Otherwise it is added after a
            ' dash, for example "'T - A1' <text> Printer".
            If gAcctInfo.AccountName = "---" Then
                sDocument = "'" & gAcctInfo.Title & "' " & ReportText(1001) & " Printer"
            Else
                sDocument = "'" & gAcctInfo.Title & " - " & gAcctInfo.AccountName & "' " & ReportText(1001) & " Printer"
            End If

            ' Any nonzero return from the callback is treated as failure and raised, so it ends in
            ' the Catch with the other errors.
            PrintErr = goClientCallback.CallBack(CShort(34), "", sDocument, gAcctInfo.PanelGUID, gAcctInfo.AccountName)
            If PrintErr Then
                Err.Raise(vbObjectError + 6703)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
