' Builds a Crystal Reports compare report from a two-dimensional string array and shows it in a
' viewer with a custom toolbar and keyboard shortcuts. The constructor copies the array into a
' typed data table and wires the toolbar events. The Load handler relabels header text from the
' array, binds the table and records the page count used by page navigation. Toolbar clicks and
' Ctrl key shortcuts route to the same print, save, search, zoom and paging routines, several of
' which open a modal dialog and act on the value it raises through an event.
Option Strict Off
Option Explicit On 
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class CompareReportCode
    Inherits Form

    Private CompReport As CompareCrystalReport
    Private CompareTable As CompareData.CompareDataTable
    Private CompareRow As CompareData.CompareRow
    ''' <summary>
    ''' Holds the array passed to the constructor; row 1 supplies the captions swapped in on Load,
    ''' and data is read from row 2 and column 1 onward.
    ''' </summary>
    Private sData(,) As String
    ''' <summary>
    ''' Class-level counters used by the constructor's copy loops.
    ''' </summary>
    Private iRow, iCol As Integer
    Private NumofColRecords, NumofRowRecords As Integer
    Private TAB_NAME As String = "Main Report"
    Private ToolbarCompareReport As ToolbarControl
    Private searchtextObj As SearchText
    'Variable to be instantiated to get the Custom Zoom value from Toolbar coerced 
    Private customZoomObj As Zoom
    Private gotoPageObj As GOTOPage
    ''' <summary>
    ''' Last page number found on Load; CallGOTO uses it as the upper limit for page requests.
    ''' </summary>
    Private totalpages As Integer

    ''' <summary>
    ''' Windows key-down and system key-down message codes, checked in ProcessCmdKey so shortcuts
    ''' act only on key presses.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' The array is taken ByRef, and only its reference is kept, in sData.
    ''' </summary>
    Public Sub New(ByRef pData(,) As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        CompReport = New CompareCrystalReport
        SetMainListReportFields(CompReport)
        SetCompareListReportFields(CompReport)

        CompareTable = New CompareData.CompareDataTable()
        sData = pData
        ' UBound gives the highest index of each dimension, so with 0-based bounds of (5, 6) the
        ' loops below read rows 2 to 5 and columns 1 to 6.
        NumofColRecords = UBound(sData, 2)
        NumofRowRecords = UBound(sData, 1)

        ' Each table row comes from sData row iRow + 2, so rows 0 and 1 are skipped; with
        ' NumofRowRecords = 5, iRow runs 0 to 3 and reads sData rows 2 to 5.
        For iRow = 0 To NumofRowRecords - 2
            CompareRow = CompareTable.NewCompareRow()
            For iCol = 0 To NumofColRecords - 1
                ' Table column iCol takes sData column iCol + 1, so column 0 of the array never
                ' reaches the report.
                CompareRow(iCol) = sData(iRow + 2, iCol + 1)
            Next iCol
            CompareTable.AddCompareRow(CompareRow)
        Next iRow

        ' The toolbar is created after InitializeComponent and docked to the top, so it sits above
        ' the designer-placed viewer.
        ToolbarCompareReport = New ToolbarControl(False)
        ToolbarCompareReport.ShowChangeLogoButton = False
        ToolbarCompareReport.Dock = System.Windows.Forms.DockStyle.Top
        'Add Handler for the toolbar button
        AddHandler ToolbarCompareReport.OnToolbarButtonClick, AddressOf OnToolbarClick
        'Add Handler for the zoomcombo box to get the zoom value
        AddHandler ToolbarCompareReport.OnZoom, AddressOf OnZoomClick
        Me.Controls.Add(ToolbarCompareReport)

    End Sub

#Region " Local Event Handlers "

    Private Sub CompareReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cnt As Integer
        ' Need to change the columns names in report section 2 like Source and Target
        For cnt = 1 To CompReport.ReportDefinition.Sections("Section2").ReportObjects.Count Step 1
            If CompReport.ReportDefinition.Sections("Section2").ReportObjects(cnt - 1).Kind = ReportObjectKind.TextObject Then
                Dim objText As TextObject = CType(CompReport.ReportDefinition.Sections("Section2").ReportObjects(cnt - 1), TextObject)

                ' Placeholder captions "Source" and "Target" are replaced by columns 4 and 5 of
                ' array row 1; any other text object keeps its text.
                If objText.Text = "Source" Then
                    objText.Text = sData(1, 4)
                ElseIf objText.Text = "Target" Then
                    objText.Text = sData(1, 5)
                End If
            End If
        Next
        CompReport.SetDataSource(CompareTable)
        ' Viewer child controls are reached by position, so indexes 0, 2 and 5 here depend on the
        ' viewer's internal control order.
        CrystalReportCompareViewer.Controls(2).Visible = False
        CrystalReportCompareViewer.ReportSource = CompReport

        'Replace Report Name
        Call ReplaceReportName(CrystalReportCompareViewer, TAB_NAME, Text)
        Dim textTitle As TextObject = CType(CompReport.ReportDefinition.Sections("Section2").ReportObjects("Text_Title"), TextObject)
        textTitle.Text = Text
        TAB_NAME = "Compare Report"

        Dim pageviewer As CrystalDecisions.Windows.Forms.PageView = CType(CrystalReportCompareViewer.Controls(0), CrystalDecisions.Windows.Forms.PageView)
        ' Read after ReportSource is set, so the page count reflects the bound data.
        Dim lastpgnum = pageviewer.GetLastPageNumber
        totalpages = lastpgnum
        Dim statusbar As StatusBar = CType(CrystalReportCompareViewer.Controls(5), StatusBar)
        Dim statuspanels As StatusBar.StatusBarPanelCollection = statusbar.Panels
        Dim statuspanel As StatusBarPanel = statuspanels(1)
        ' The status bar's second panel shows a looked-up label followed by the last page number.
        statuspanel.Text = ReportText(586) & lastpgnum.ToString
    End Sub
#End Region

#Region " ToolBar Event Handlers "

    Private Sub OnToolbarClick(ByVal ButtonName As tbButton)
        ' Buttons are matched by their enum names as strings; a button with no case here is
        ' ignored.
        Select Case ButtonName.ToString()
            Case tbButton.Print.ToString()
                PrintReport()
            Case tbButton.SaveAs.ToString()
                SaveReport()
            Case tbButton.Search.ToString()
                SearchText()
            Case tbButton.FirstRecord.ToString()
                CrystalReportCompareViewer.ShowFirstPage()
            Case tbButton.PreviousRecord.ToString()
                CrystalReportCompareViewer.ShowPreviousPage()
            Case tbButton.NextRecord.ToString()
                CrystalReportCompareViewer.ShowNextPage()
            Case tbButton.LastRecord.ToString()
                CrystalReportCompareViewer.ShowLastPage()
            Case tbButton.GotoRecord.ToString()
                GotoPageNumber()
        End Select
    End Sub


    ''' <summary>
    ''' Fixed zoom choices pass their percentage to the viewer, and Custom opens a dialog that
    ''' supplies its own value.
    ''' </summary>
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
    Private Sub CallZoom(ByVal zoomval As Integer)
        CrystalReportCompareViewer.Zoom(zoomval)
    End Sub

    ''' <summary>
    ''' The handler is attached before ShowDialog so the dialog's OnGoto event reaches CallGOTO
    ''' while it is open; the dialog is disposed once it closes.
    ''' </summary>
    Private Sub GotoPageNumber()

        gotoPageObj = New GOTOPage
        AddHandler gotoPageObj.OnGoto, AddressOf CallGOTO
        gotoPageObj.ShowDialog()
        gotoPageObj.Dispose()

    End Sub
    'To show the requested page of the report
    Private Sub CallGOTO(ByVal pagenum As Integer)
        ' Requests past the end go to the last page, so with 12 pages a request for 20 shows page
        ' 12.
        If pagenum <= totalpages Then
            CrystalReportCompareViewer.ShowNthPage(pagenum)
        ElseIf pagenum > totalpages Then
            CrystalReportCompareViewer.ShowNthPage(totalpages)
        End If
    End Sub

    'To get the Custom Zoom Value to be displayed
    Private Sub ZoomReport()

        ' Same pattern as GotoPageNumber: the dialog's OnZoom event calls CallZoom with the chosen
        ' percentage.
        customZoomObj = New Zoom
        AddHandler customZoomObj.OnZoom, AddressOf CallZoom
        customZoomObj.ShowDialog()
        customZoomObj.Dispose()

    End Sub
    ' To show the Search Dialog
    Private Sub SearchText()

        searchtextObj = New SearchText
        AddHandler searchtextObj.OnSearch, AddressOf CallSearch
        searchtextObj.ShowDialog()
        searchtextObj.Dispose()

    End Sub
    'To show the find text in the report 
    Private Sub CallSearch(ByVal str As String)

        ' The viewer's search returns False when the text is not found, which shows an information
        ' box with looked-up text.
        If (Not CrystalReportCompareViewer.SearchForText(str.ToString)) Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    Private Sub SaveReport()
        ' A nonzero result from ExportReports is raised as an error so that it goes through
        ' ErrHandler, which records, shows and logs it through gErrObj.
        On Error GoTo ErrHandler
        Dim iRetVal As Long
        iRetVal = ExportReports()
        If iRetVal Then
            Err.Raise(-2147215301)
        End If
        On Error Resume Next
        Exit Sub
ErrHandler:
        With gErrObj
            .Add(CStr(Err.Number), , , , Today, TimeOfDay, , "mcMODULE_NAME", "SaveAs()", , , , , gWarningLevel)
            .AddlText = ""  'This is for additional user supplied text
            .MsgBox_Renamed()
            .LogError()     'this call tells SysError to log the error to the file
        End With
        Exit Sub
    End Sub
#End Region

#Region "Form close function"
    ''' <summary>
    ''' Ctrl shortcuts mirror the toolbar buttons; returning True marks the key as handled, and
    ''' other keys go to the base implementation.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
        ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If (msg.Msg = WM_KEYDOWN) Or (msg.Msg = WM_SYSKEYDOWN) Then
            Select Case keyData
                Case Keys.Control Or Keys.P
                    PrintReport()
                    Return True
                Case Keys.Control Or Keys.S
                    SaveReport()
                    Return True
                ' Ctrl+Z opens the custom zoom dialog instead of using a fixed percentage.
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
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        End If

    End Function

#End Region

    Private Sub PrintReport()
        Dim lRet As Long
        Dim sLogText As String
        Try
            CrystalReportCompareViewer.PrintReport()
            ' The log line is the quoted account title, a looked-up text and the word Printer.
            sLogText = "'" & gAcctInfo.Title & "' " & ReportText(1001) & " Printer"
            ' A nonzero callback result raises an error, and the Catch shows it, as it does any
            ' other exception.
            lRet = goClientCallback.CallBack(34S, String.Empty, sLogText, gAcctInfo.PanelGUID, gAcctInfo.AccountName)
            If lRet <> 0 Then
                Err.Raise(vbObjectError + 6703)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
