' Shows a Crystal comparison report in a viewer form with its own toolbar and keyboard shortcuts.
' The string-array constructor copies the data block of the array into a CompareDataTable and
' attaches the toolbar. The Load handler then fills the Source and Target captions from row 1 of
' the same array, binds the table to the report, sets the titles and caches the page count.
' Toolbar clicks, zoom choices and Ctrl shortcuts lead to the same viewer calls or to modal
' dialogs whose events call back into CallZoom, CallGOTO and CallSearch. The parameterless
' constructor builds no report and sets no array, so Load relies on the array constructor having
' run.
Option Strict Off
Option Explicit On 
Imports NET_RpsTLB.vsFlexArray
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class CompareReportCode

    Private CompReport As CompareCrystalReport
    Private CompareTable As CompareData.CompareDataTable
    Private CompareRow As CompareData.CompareRow
    ''' <summary>
    ''' Kept after construction because Load reads the caption cells sData(1,4) and sData(1,5).
    ''' </summary>
    Private sData(,) As String
    Private iRow As Integer
    Private iCol As Integer
    Private NumofColRecords As Integer
    Private NumofRowRecords As Integer
    Private TAB_NAME As String = "Main Report"
    Private ToolbarCompareReport As ToolbarControl
    Private searchtextObj As SearchText
    Private customZoomObj As Zoom
    Private gotoPageObj As GOTOPage
    ''' <summary>
    ''' Set once in Load from the viewer's last page number; CallGOTO uses it as the upper limit for
    ''' page jumps.
    ''' </summary>
    Private totalpages As Integer
    ''' <summary>
    ''' Win32 message identifiers for key down and system key down, checked in ProcessCmdKey.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByRef pData(,) As String)
        MyBase.New()

        'This call is required by the Windows Form Designer
        InitializeComponent()

        CompReport = New CompareCrystalReport()
        SetMainListReportFields(CompReport)
        SetCompareListReportFields(CompReport)
        CompareTable = New CompareData.CompareDataTable()
        sData = pData
        ' UBound gives the highest index, not the count: an array declared (0 To 5, 0 To 6) yields
        ' 6 here and 5 for rows.
        NumofColRecords = UBound(sData, 2)
        NumofRowRecords = UBound(sData, 1)
        ' Data starts at array row 2, so with a row bound of 5 the loop runs 0 to 3 and copies
        ' array rows 2 to 5.
        For iRow = 0 To NumofRowRecords - 2
            CompareRow = CompareTable.NewCompareRow
            For iCol = 0 To NumofColRecords - 1
                ' Array column 1 goes to table column 0, so array column 0 is never copied.
                CompareRow.Item(iCol) = sData(iRow + 2, iCol + 1)
            Next
            CompareTable.AddCompareRow(CompareRow)
        Next
        ToolbarCompareReport = New ToolbarControl(False)
        ToolbarCompareReport.ShowChangeLogoButton = False
        ToolbarCompareReport.Dock = DockStyle.Top
        ' Both toolbar events route into this form's handlers, which only call the viewer or open
        ' dialogs.
        AddHandler ToolbarCompareReport.OnToolbarButtonClick, AddressOf OnToolbarClick
        AddHandler ToolbarCompareReport.OnZoom, AddressOf OnZoomClick
        Me.Controls.Add(ToolbarCompareReport)

    End Sub

    Private Sub CompareReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim j As Integer
        Dim TitleTextObject As TextObject
        ' The loop counts from 1 but indexes with j - 1 because the report object collection is
        ' zero-based.
        For j = 1 To CompReport.ReportDefinition.Sections.Item("Section2").ReportObjects.Count
            If (CompReport.ReportDefinition.Sections.Item("Section2").ReportObjects.Item(j - 1).Kind = ReportObjectKind.TextObject) Then
                TitleTextObject = CType(CompReport.ReportDefinition.Sections.Item("Section2").ReportObjects(j - 1), TextObject)

                ' Text objects whose text is exactly "Source" or "Target" serve as placeholders
                ' and get the names from row 1 of the array.
                If (TitleTextObject.Text = "Source") Then
                    TitleTextObject.Text = sData(1, 4)
                ElseIf (TitleTextObject.Text = "Target") Then
                    TitleTextObject.Text = sData(1, 5)
                End If
            End If
        Next

        CompReport.SetDataSource(CompareTable)
        CrystalReportCompareViewer.ReportSource = CompReport
        ' The tab is renamed while TAB_NAME still holds "Main Report", the name it is matched
        ' against.
        ReplaceReportName(CrystalReportCompareViewer, TAB_NAME, Me.Text)
        Dim TextObjTitle As TextObject
        TextObjTitle = CType(CompReport.ReportDefinition.Sections.Item("Section2").ReportObjects.Item("Text_Title"), TextObject)
        TextObjTitle.Text = Me.Text
        TAB_NAME = "Compare Report"
        Dim pageViewer As CrystalDecisions.Windows.Forms.PageView
        ' The page view and status bar are found by their position among the viewer's child
        ' controls, so this depends on that control order.
        pageViewer = CType(CrystalReportCompareViewer.Controls(0), CrystalDecisions.Windows.Forms.PageView)
        Dim numberofpages As Integer
        ' The last page number serves as the total page count, shown in the status bar and used to
        ' clamp Go To requests.
        numberofpages = pageViewer.GetLastPageNumber()
        totalpages = numberofpages
        Dim statusbar As StatusBar
        statusbar = CType(CrystalReportCompareViewer.Controls(4), StatusBar)
        Dim sbPanels As StatusBar.StatusBarPanelCollection
        sbPanels = statusbar.Panels
        Dim sbp As StatusBarPanel
        sbp = sbPanels.Item(1)
        sbp.Text = ReportText(586) & numberofpages.ToString
    End Sub

    Private Sub OnToolbarClick(ByVal ButtonName As tbButton)
        Dim sel As String = ButtonName.ToString
        ' The pressed button and each case are compared by enum name as strings.
        Select Case sel
            Case tbButton.Print.ToString
                PrintReport()
            Case tbButton.SaveAs.ToString
                SaveReport()
            Case tbButton.Search.ToString
                SearchText()
            Case tbButton.FirstRecord.ToString
                CrystalReportCompareViewer.ShowFirstPage()
            Case tbButton.PreviousRecord.ToString
                CrystalReportCompareViewer.ShowPreviousPage()
            Case tbButton.NextRecord.ToString
                CrystalReportCompareViewer.ShowNextPage()
            Case tbButton.LastRecord.ToString
                CrystalReportCompareViewer.ShowLastPage()
            Case tbButton.GotoRecord.ToString
                GotoPageNumber()

        End Select
    End Sub

    Private Sub OnZoomClick(ByVal zoomval As ZoomValue)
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

    Private Sub PrintReport()
        Dim lRet As Long
        Dim sLogText As String
        Try
            CrystalReportCompareViewer.PrintReport()
            ' The log line combines the account title, a localized text and the word Printer, and
            ' goes to the client callback with the panel and account identifiers.
            sLogText = "'" & gAcctInfo.Title & "' " & ReportText(1001) & " Printer"
            lRet = goClientCallback.CallBack(34S, String.Empty, sLogText, gAcctInfo.PanelGUID, gAcctInfo.AccountName)
            ' A nonzero callback result is turned into a raised error inside the Try block.
            If lRet <> 0 Then
                Err.Raise(vbObjectError + 6703)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CallZoom(ByVal zoomval As Integer)
        CrystalReportCompareViewer.Zoom(zoomval)
    End Sub

    Private Sub GotoPageNumber()
        gotoPageObj = New GOTOPage
        AddHandler gotoPageObj.OnGoto, AddressOf CallGOTO
        ' ShowDialog blocks until the dialog closes, so any OnGoto event has been handled before
        ' Dispose runs.
        gotoPageObj.ShowDialog()
        gotoPageObj.Dispose()
    End Sub

    Private Sub CallGOTO(ByVal pagenum As Integer)
        ' Requests past the end are clamped: with 12 pages, asking for page 20 shows page 12;
        ' values up to the total are passed through unchanged.
        If pagenum <= totalpages Then
            CrystalReportCompareViewer.ShowNthPage(pagenum)
        ElseIf pagenum > totalpages Then
            CrystalReportCompareViewer.ShowNthPage(totalpages)
        End If
    End Sub

    Private Sub ZoomReport()
        customZoomObj = New Zoom
        ' The dialog's zoom value goes straight to CallZoom, so it is used as a percentage just
        ' like the fixed toolbar choices.
        AddHandler customZoomObj.OnZoom, AddressOf CallZoom
        customZoomObj.ShowDialog()
    End Sub

    Private Sub SearchText()
        searchtextObj = New SearchText
        AddHandler searchtextObj.OnSearch, AddressOf CallSearch
        searchtextObj.ShowDialog()
    End Sub

    Private Sub CallSearch(ByVal str As String)

        Dim bSearchSuccessful As Boolean
        ' SearchForText returns False when nothing is found, which triggers the localized message
        ' below.
        bSearchSuccessful = CrystalReportCompareViewer.SearchForText(str.ToString)
        If (Not (bSearchSuccessful)) Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_SYSKEYDOWN Then
            Select Case keyData
                Case Keys.Control Or Keys.P
                    PrintReport()
                    ' Returning True marks the key as handled so the viewer and other controls do
                    ' not act on it as well.
                    Return True
                Case Keys.Control Or Keys.S
                    SaveReport()
                    Return True
                Case Keys.Control Or Keys.Z
                    ZoomReport()
                    Return True
                Case Keys.Control Or Keys.F
                    SearchText()
                    Return True
                Case Keys.Control Or Keys.I
                    CrystalReportCompareViewer.ShowFirstPage()
                    Return True
                Case Keys.Control Or Keys.R
                    CrystalReportCompareViewer.ShowPreviousPage()
                    Return True
                Case Keys.Control Or Keys.N
                    CrystalReportCompareViewer.ShowNextPage()
                    Return True
                Case Keys.Control Or Keys.L
                    CrystalReportCompareViewer.ShowLastPage()
                    Return True
                Case Keys.Control Or Keys.G
                    GotoPageNumber()
                    Return True
            End Select
            ' Key-down messages not matched above go on to the base class for normal handling.
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

End Class
