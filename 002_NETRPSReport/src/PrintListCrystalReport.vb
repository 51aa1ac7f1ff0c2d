' Shows a two-dimensional string array as a Crystal Reports list report in a form with a custom
' toolbar, and handles printing, exporting, searching, zooming, page navigation, logo changes and
' header and footer customisation. The parameterized constructor copies the array into a typed
' data table, with row 0 as the header row. The Load handler then builds the main report, loads
' the logo image into a second table, enables the detail subreport that matches the column count
' and binds everything to the viewer. Toolbar events and Ctrl-key shortcuts lead to the same
' private actions, and the go-to, zoom, search and account dialogs report back through events
' handled here. Page count, section sizes and custom text are kept partly in fields and partly in
' globals shared with other code, and every action works on the report that Load binds.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports System.IO

Public Class PrintListCrystalReport

    ''' <summary>
    ''' Main report; the Load handler replaces it with a fresh instance, and that instance is the
    ''' one bound to the viewer, printed and exported.
    ''' </summary>
    Private Listreport As MainListReport
    ''' <summary>
    ''' Typed table filled by the constructor from the input grid; row 0 holds the column captions
    ''' and later rows the data, and it is the data source of whichever detail subreport is shown.
    ''' </summary>
    Private PanelListTable As DataSetListReport.ForListReportDataTable
    Private PanelListRow As DataSetListReport.ForListReportRow

    ''' <summary>
    ''' Holds at most one row with the logo bytes; it is the main report's own data source, set in
    ''' Load and again after ChangeMainLogo clears and refills it.
    ''' </summary>
    Private LogoTable As LogoDataset.LogoTableDataTable
    Private LogoRow As LogoDataset.LogoTableRow

    Private objEditAccountInformation As EditAccountInformation

    ''' <summary>
    ''' Input grid indexed (row, column); row 0 is the header row and column 0 is never copied into
    ''' the report.
    ''' </summary>
    Private sData(,) As String
    Private iRow As Integer
    Private iCol As Integer
    ''' <summary>
    ''' Upper bound of the column dimension; because copying starts at column 1, it equals the
    ''' number of report columns and picks the subreport in Load, e.g. an array with bounds (5, 3)
    ''' gives 3 and the 3-column subreport.
    ''' </summary>
    Private NumofColRecords As Integer
    Private NumofRowRecords As Integer
    Private ReportTitle As String
    ''' <summary>
    ''' Title text object of the main report, looked up by name in Load.
    ''' </summary>
    Private RptTextTitle As TextObject

    ''' <summary>
    ''' Header captions in column order, without the prefix that the header row in the table
    ''' receives.
    ''' </summary>
    Private ColList As ArrayList
    Private CompColList As ArrayList
    ''' <summary>
    ''' Tab caption the viewer has before Load renames it; Load then stores the report title here.
    ''' </summary>
    Dim TAB_NAME As String = "Main Report"

    Private ToolbarNotesReport As ToolbarControl

    ''' <summary>
    ''' The dialogs below are created fresh for each use and disposed once ShowDialog returns, so
    ''' their event handlers do not pile up across uses.
    ''' </summary>
    Private m_searchtext As SearchText
    Private m_customZoom As Zoom
    Private m_gotoPage As GOTOPage
    ''' <summary>
    ''' Last page number read from the viewer's page view in Load and after each customisation;
    ''' CallGOTO clamps requests to it.
    ''' </summary>
    Private m_totalpages As Integer

    ''' <summary>
    ''' Detail subreport chosen by column count in Load; stays Nothing if the count is outside 1 to
    ''' 41 or the table has no rows.
    ''' </summary>
    Private oSubReport As ReportDocument

    ''' <summary>
    ''' Win32 message identifiers for key down and system key down, the latter covering keys pressed
    ''' with Alt; ProcessCmdKey acts only on these two.
    ''' </summary>
    Const WM_KEYDOWN As Integer = &H100
    Const WM_SYSKEYDOWN As Integer = &H104


    ''' <summary>
    ''' Parameterless constructor used by the designer; it builds no data tables, so only the other
    ''' constructor prepares what Load needs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Builds what the Load handler needs: copies the grid into PanelListTable, records the title
    ''' and column count, creates the empty logo table and adds the toolbar. sData refers to the
    ''' same array as pData, which is only read.
    ''' </summary>
    Public Sub New(ByRef pData(,) As String, ByVal sTitle As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Listreport = New MainListReport()
        SetMainListReportFields(Listreport)
        PanelListTable = New DataSetListReport.ForListReportDataTable()
        sData = pData
        'saving the report caption
        ReportTitle = sTitle
        ' get the total no of col and row records
        NumofColRecords = UBound(sData, 2)
        NumofRowRecords = UBound(sData, 1)

        LogoTable = New LogoDataset.LogoTableDataTable()

        ColList = New ArrayList


        ' Rows run from index 0 to one less than the row upper bound; for a grid with bounds (3,
        ' 2), rows 0, 1 and 2 are copied.
        For iRow = 0 To NumofRowRecords - 1
            If iRow = 0 Then
                'assigning  header here to the first row
                PanelListRow = PanelListTable.NewForListReportRow()
                ' Header captions go into ColList unchanged and into the table with an '@'
                ' inserted at the front, so a caption Name becomes @Name in row 0 of the table.
                For iCol = 1 To NumofColRecords
                    ColList.Add(sData(iRow, iCol).ToString())
                    PanelListRow.Item(iCol) = sData(iRow, iCol).Insert(0, "@")
                Next
                PanelListTable.AddForListReportRow(PanelListRow)
            Else
                PanelListRow = PanelListTable.NewForListReportRow()
                For iCol = 1 To NumofColRecords
                    PanelListRow.Item(iCol) = sData(iRow, iCol)
                Next
                PanelListTable.AddForListReportRow(PanelListRow)
            End If
        Next

        ' The toolbar sits at the form's top-left corner; its button and zoom events are the entry
        ' points for all report actions besides the keyboard shortcuts.
        ToolbarNotesReport = New ToolbarControl(False)
        ToolbarNotesReport.Location = New Point(0, 0)
        AddHandler ToolbarNotesReport.OnToolbarButtonClick, AddressOf Me.OnToolbarClick
        AddHandler ToolbarNotesReport.OnZoom, AddressOf Me.OnZoomClick
        Controls.Add(ToolbarNotesReport)

    End Sub

    ''' <summary>
    ''' Compares enum names as strings, which matches the same buttons as comparing the values;
    ''' buttons not listed here are ignored.
    ''' </summary>
    Private Sub OnToolbarClick(ByVal ButtonName As tbButton)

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

            Case tbButton.Customize.ToString()
                Customize()

        End Select
    End Sub

    ''' <summary>
    ''' Shows the go-to dialog modally; while it is open, its OnGoto event calls CallGOTO with the
    ''' requested page.
    ''' </summary>
    Private Sub GotoPageNumber()

        m_gotoPage = New GOTOPage
        AddHandler m_gotoPage.OnGoto, AddressOf CallGOTO
        m_gotoPage.ShowDialog()
        m_gotoPage.Dispose()
    End Sub

    ''' <summary>
    ''' Clamps the request to the last known page: with 12 pages, 5 shows page 5 and 20 shows page
    ''' 12. Values of zero or below are passed on unchanged.
    ''' </summary>
    Private Sub CallGOTO(ByVal pagenum As Integer)

        If pagenum <= m_totalpages Then
            CrystalReportViewer1.ShowNthPage(pagenum)
        ElseIf (pagenum > m_totalpages) Then
            CrystalReportViewer1.ShowNthPage(m_totalpages)
        End If

    End Sub

    ''' <summary>
    ''' Custom zoom dialog; its OnZoom event sends a percentage to CallZoom while the dialog is
    ''' open.
    ''' </summary>
    Private Sub ZoomReport()

        m_customZoom = New Zoom
        AddHandler m_customZoom.OnZoom, AddressOf CallZoom
        m_customZoom.ShowDialog()
        m_customZoom.Dispose()
    End Sub

    ''' <summary>
    ''' Search dialog; each OnSearch event it raises runs one viewer search through CallSearch.
    ''' </summary>
    Private Sub SearchText()
        m_searchtext = New SearchText
        AddHandler m_searchtext.OnSearch, AddressOf CallSearch
        m_searchtext.ShowDialog()
        m_searchtext.Dispose()
    End Sub

    ''' <summary>
    ''' SearchForText returns False when the text is not found, and only then is the localized
    ''' not-found message (texts 587 and 588) shown.
    ''' </summary>
    Private Sub CallSearch(ByVal str As String)
        Dim success As Boolean

        success = CrystalReportViewer1.SearchForText(str.ToString())

        If success = False Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Preset values map straight to percentages; Custom opens the dialog, which then calls
    ''' CallZoom with its own value.
    ''' </summary>
    Private Sub OnZoomClick(ByVal zoomval As ZoomValue)
        Select Case zoomval
            Case ZoomValue.zoom300 : Me.CallZoom(300)
            Case ZoomValue.zoom200 : Me.CallZoom(200)
            Case ZoomValue.zoom150 : Me.CallZoom(150)
            Case ZoomValue.zoom400 : Me.CallZoom(400)
            Case ZoomValue.zoom100 : Me.CallZoom(100)
            Case ZoomValue.zoom75 : Me.CallZoom(75)
            Case ZoomValue.zoom50 : Me.CallZoom(50)
            Case ZoomValue.zoom25 : Me.CallZoom(25)
            Case ZoomValue.Custom : Me.ZoomReport()
        End Select
    End Sub

    Private Sub CallZoom(ByVal zoomval As Integer)
        CrystalReportViewer1.Zoom(zoomval)
    End Sub

    ''' <summary>
    ''' Catches Ctrl shortcuts before the focused control sees them, and returning True marks the
    ''' key as handled. keyData must equal Control plus the letter exactly, so a combination with
    ''' Shift or Alt added falls through to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
            ByVal keyData As Keys) As Boolean
        If ((msg.Msg = WM_KEYDOWN) Or (msg.Msg = WM_SYSKEYDOWN)) Then
            Select Case (keyData)
                Case Keys.Control Or Keys.P
                    PrintReport()
                    Return True
                Case Keys.Control Or Keys.S
                    SaveReport()
                    Return True
                Case Keys.Control Or Keys.C
                    Customize()
                    Return True
                ' Ctrl+Z opens the custom zoom dialog rather than applying a preset.
                Case Keys.Control Or Keys.Z
                    ZoomReport()
                    Return True
                Case Keys.Control Or Keys.F
                    SearchText()
                    Return True
                ' Ctrl+I, R, N and L move to the first, previous, next and last page, matching the
                ' toolbar navigation buttons.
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
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        End If

    End Function
    ''' <summary>
    ''' The toolbar is disabled while the viewer prints and is re-enabled afterwards or, on an
    ''' exception, in the Catch. The print is then reported through the client callback, and a
    ''' non-zero result is turned into a raised error that lands in the Catch and is shown as a
    ''' message box.
    ''' </summary>
    Private Sub PrintReport()
        Try
            ToolbarNotesReport.Enabled = False
            CrystalReportViewer1.PrintReport()
            ToolbarNotesReport.Enabled = True

            Dim sCap As String
            Dim lRtn As Long
            ' The caption is the quoted report title followed by localized text 1001 and the word
            ' Printer.
            sCap = "'" & ReportTitle & "' " & ReportText(1001) & " Printer"
            lRtn = goClientCallback.CallBack(CShort(34), "", sCap, "", "", "")
            ' lRtn is a Long tested as a Boolean, so any non-zero result counts as failure.
            If lRtn Then
                Err.Raise(vbObjectError + 6703)
            End If

        Catch excep As Exception
            ToolbarNotesReport.Enabled = True
            MsgBox(excep.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds and binds the report once the form loads: captures default layout sizes, loads the
    ''' logo, suppresses every section except header and footer, enables the subreport matching the
    ''' column count, sets the title and custom text, and puts the page count in the status bar. Any
    ''' exception is shown as two message boxes, message then stack trace, and the rest of the setup
    ''' is skipped.
    ''' </summary>
    Private Sub PrintListCrystalReport_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i, j As Integer

        Dim iFile As FileStream
        Dim br As BinaryReader
        Dim filename As String

        Try
            ' Replaces the constructor's instance; EditAccountInformationDefault runs on this
            ' fresh instance, so the default heights it captures are those of the report as
            ' loaded.
            Listreport = New MainListReport()

            ' Editing Account Information defaults
            EditAccountInformationDefault()
            SetMainListReportFields(Listreport)

            ' The logo is read only when gDisplayLogo is set and the registry path names an
            ' existing file; otherwise LogoTable stays empty.
            If gDisplayLogo = True Then
                filename = ReadFromRegistry("RPS", "Setup", "LogoPath", "")

                If File.Exists(filename) Then
                    iFile = New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read)
                    br = New BinaryReader(iFile)

                    LogoRow = LogoTable.NewLogoTableRow()
                    LogoRow.Item("Name") = "Logo"
                    ' Reads the whole file into one byte array for the Image column; the stream is
                    ' opened read-only and shared for reading, so other readers are not blocked.
                    LogoRow.Item("Image") = br.ReadBytes(br.BaseStream.Length)

                    LogoTable.AddLogoTableRow(LogoRow)

                    iFile.Close()
                    br.Close()
                End If
            End If

            ' Suppresses every section that contains at least one report object; a section with no
            ' objects keeps its setting because the inner loop never runs. The header and footer
            ' sections are then turned back on, and the matching detail section is enabled below.
            For i = 0 To Listreport.ReportDefinition.Sections.Count - 1
                For j = 0 To Listreport.ReportDefinition.Sections.Item(i).ReportObjects.Count - 1
                    Listreport.ReportDefinition.Sections.Item(i).SectionFormat.EnableSuppress = True
                Next
            Next
            Listreport.Section2.SectionFormat.EnableSuppress = False
            Listreport.Section5.SectionFormat.EnableSuppress = False

            ' The main report binds to the logo table; the list data goes only to the subreport.
            Listreport.SetDataSource(LogoTable)

            ' NumofColRecords picks one of 41 prebuilt detail sections and subreports named by
            ' column count, and the subreport gets PanelListTable as its data source. A count
            ' outside 1 to 41 matches no case, so no detail section is shown and oSubReport is not
            ' set.
            If PanelListTable.Rows.Count > 0 Then
                Select Case NumofColRecords.ToString
                    Case "1"
                        Listreport.D_1ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("1ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("1ColumnListReport.rpt")
                    Case "2"
                        Listreport.D_2ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("2ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("2ColumnListReport.rpt")
                    Case "3"
                        Listreport.D_3ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("3ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("3ColumnListReport.rpt")
                    Case "4"
                        Listreport.D_4ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("4ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("4ColumnListReport.rpt")
                    Case "5"
                        Listreport.D_5ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("5ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("5ColumnListReport.rpt")
                    Case "6"
                        Listreport.D_6ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("6ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("6ColumnListReport.rpt")
                    Case "7"
                        Listreport.D_7ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("7ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("7ColumnListReport.rpt")
                    Case "8"
                        Listreport.D_8ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("8ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("8ColumnListReport.rpt")
                    Case "9"
                        Listreport.D_9ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("9ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("9ColumnListReport.rpt")
                    Case "10"
                        Listreport.D_10ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("10ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("10ColumnListReport.rpt")
                    Case "11"
                        Listreport.D_11ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("11ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("11ColumnListReport.rpt")
                    Case "12"
                        Listreport.D_12ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("12ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("12ColumnListReport.rpt")
                    Case "13"
                        Listreport.D_13ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("13ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("13ColumnListReport.rpt")
                    Case "14"
                        Listreport.D_14ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("14ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("14ColumnListReport.rpt")
                    Case "15"
                        Listreport.D_15ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("15ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("15ColumnListReport.rpt")
                    Case "16"
                        Listreport.D_16ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("16ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("16ColumnListReport.rpt")
                    Case "17"
                        Listreport.D_17ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("17ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("17ColumnListReport.rpt")
                    Case "18"
                        Listreport.D_18ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("18ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("18ColumnListReport.rpt")
                    Case "19"
                        Listreport.D_19ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("19ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("19ColumnListReport.rpt")
                    Case "20"
                        Listreport.D_20ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("20ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("20ColumnListReport.rpt")
                    Case "21"
                        Listreport.D_21ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("21ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("21ColumnListReport.rpt")
                    Case "22"
                        Listreport.D_22ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("22ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("22ColumnListReport.rpt")
                        oSubReport = Listreport.OpenSubreport("22ColumnListReport.rpt")
                    Case "23"
                        Listreport.D_23ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("23ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("23ColumnListReport.rpt")
                    Case "24"
                        Listreport.D_24ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("24ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("24ColumnListReport.rpt")
                    Case "25"
                        Listreport.D_25ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("25ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("25ColumnListReport.rpt")
                    Case "26"
                        Listreport.D_26ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("26ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("26ColumnListReport.rpt")
                    Case "27"
                        Listreport.D_27ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("27ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("27ColumnListReport.rpt")
                    Case "28"
                        Listreport.D_28ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("28ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("28ColumnListReport.rpt")
                    Case "29"
                        Listreport.D_29ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("29ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("29ColumnListReport.rpt")
                    Case "30"
                        Listreport.D_30ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("30ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("30ColumnListReport.rpt")
                    Case "31"
                        Listreport.D_31ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("31ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("31ColumnListReport.rpt")
                    Case "32"
                        Listreport.D_32ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("32ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("32ColumnListReport.rpt")
                    Case "33"
                        Listreport.D_33ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("33ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("33ColumnListReport.rpt")
                    Case "34"
                        Listreport.D_34ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("34ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("34ColumnListReport.rpt")
                    Case "35"
                        Listreport.D_35ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("35ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("35ColumnListReport.rpt")
                    Case "36"
                        Listreport.D_36ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("36ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("36ColumnListReport.rpt")
                    Case "37"
                        Listreport.D_37ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("37ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("37ColumnListReport.rpt")
                    Case "38"
                        Listreport.D_38ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("38ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("38ColumnListReport.rpt")
                    Case "39"
                        Listreport.D_39ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("39ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("39ColumnListReport.rpt")
                    Case "40"
                        Listreport.D_40ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("40ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("40ColumnListReport.rpt")
                    Case "41"
                        Listreport.D_41ColumnListReport.SectionFormat.EnableSuppress = False
                        Listreport.OpenSubreport("41ColumnListReport.rpt").SetDataSource(PanelListTable)
                        oSubReport = Listreport.OpenSubreport("41ColumnListReport.rpt")
                End Select
            End If

            ' This runs even when no case matched, and oSubReport is then still Nothing.
            SetHeaderValuesListReportFields(oSubReport, PanelListTable)

            ' The title object is found by name in the main report and given the caption passed to
            ' the constructor.
            RptTextTitle = Listreport.ReportDefinition.ReportObjects.Item("TextTitle")
            RptTextTitle.Text = ReportTitle

            ' display all the current custom text values 
            GetCustomTextDetails()
            ' SetCustomTextDetails copies gAcctInfo's three custom texts into the header's
            ' CustomText1 to CustomText3 objects.
            SetCustomTextDetails()

            ' The page count read below comes from the viewer after this binding.
            CrystalReportViewer1.ReportSource = Listreport
            ' Renames the viewer tab from Main Report to the title; TAB_NAME then holds the new
            ' name, and the form caption matches it.
            ReplaceReportName(CrystalReportViewer1, TAB_NAME, ReportTitle)

            TAB_NAME = ReportTitle
            Me.Text = ReportTitle

            ' Relies on the viewer's child controls: index 0 is cast to PageView and index 5 to
            ' StatusBar. Option Strict Off lets these casts compile; a different control order
            ' throws an InvalidCastException, which is caught below.
            Dim pv As PageView = CrystalReportViewer1.Controls(0)
            Dim totalpages As Integer = pv.GetLastPageNumber()
            m_totalpages = totalpages
            Dim spb As StatusBar = CrystalReportViewer1.Controls(5)
            Dim spc As StatusBar.StatusBarPanelCollection = spb.Panels
            Dim status As StatusBarPanel = spc.Item(1)
            ' Panel 1 of the status bar shows localized text 586 followed by the page count, e.g.
            ' a count of 12 appends 12.
            status.Text = ReportText(586) & totalpages.ToString()

            CrystalReportViewer1.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            MsgBox(ex.StackTrace.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a new logo image. The file is first opened as an Image only to check that
    ''' it loads, then disposed at once so the file is not held open; if loading fails, the error is
    ''' shown and nothing changes. Otherwise the path is saved to the registry, the logo table is
    ''' refilled with the file's bytes, and the report is rebound and refreshed.
    ''' </summary>
    Private Sub ChangeMainLogo()
        Dim fname As String = ""

        Dim fdlg As OpenFileDialog = New OpenFileDialog()
        ' Filter and title come from localized report texts 584 and 585.
        fdlg.Filter = ReportText(584)
        fdlg.Title = ReportText(585)

        If fdlg.ShowDialog() = DialogResult.OK Then
            Try
                Dim MyImage As Image = System.Drawing.Image.FromFile(fdlg.FileName)
                MyImage.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
                Exit Sub
            End Try
            ' The path is stored before the bytes are read, so the next Load reads the logo from
            ' this file.
            WriteToRegistry("RPS", "Setup", "LogoPath", fdlg.FileName)
            fname = fdlg.FileName

            ' Clearing first keeps LogoTable at one row, so the report binds to the new logo only.
            LogoTable.Clear()
            Dim iFile As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim br As New BinaryReader(iFile)

            Try
                LogoRow = LogoTable.NewLogoTableRow()
                LogoRow.Item("Name") = "Logo"
                LogoRow.Item("Image") = br.ReadBytes(br.BaseStream.Length)
                LogoTable.AddLogoTableRow(LogoRow)

                Listreport.SetDataSource(LogoTable)
                CrystalReportViewer1.ReportSource = Listreport
            Finally
                iFile.Close()
                br.Close()
            End Try
            ' The refresh makes the viewer redraw with the rebound logo table.
            CrystalReportViewer1.RefreshReport()

        End If

    End Sub

    ''' <summary>
    ''' Runs the export, and if ExportReports returns a non-zero error number, raises a new error
    ''' that jumps to ErrorHandler, which records it in gErrObj, shows it and writes it to the log.
    ''' </summary>
    Private Sub SaveReport()
        On Error GoTo ErrorHandler

        Dim lRtn As Long = ExportReports()
        If lRtn Then
            Err.Raise(vbObjectError + 6203)
        End If

        ' Turns off the error handler before leaving, so nothing after this point can jump to it.
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ' The module name is passed as the literal text shown, with SaveAs() as the routine name
        ' and today's date and time.
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay(), , "mcMODULE_NAME", "SaveAs()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()

    End Sub

    ''' <summary>
    ''' Asks for destination and format with the file dialog, then exports the main report to disk.
    ''' Returns 0 on success or cancel; on any error it returns the error number after reporting and
    ''' logging the error itself through gErrObj.
    ''' </summary>
    Private Function ExportReports() As Long
        On Error GoTo ErrorHandler

        Dim lRtn As Long = 0&
        Dim sRptName As String
        Dim bDoExport As Boolean = False
        Dim bNeedPostProcess As Boolean = False
        ' PDF is the format preselected in the dialog; the dialog's choice replaces it.
        Dim iExportFormat As ExportFormats = ExportFormats.efPDF
        Dim sCaption As String

        Dim dlgFile As New frmFile
        With dlgFile
            .FileDir = gExportReportDir
            .FileDrive = gExportReportDrive
            .FileFormat = iExportFormat
        End With

        dlgFile.ShowDialog()
        ' Anything other than Cancel counts as confirmation; the chosen directory and drive are
        ' kept in globals, and the dialog starts from them on the next export.
        If (dlgFile.ModalResult <> DialogResult.Cancel) Then


            gExportReportDir = dlgFile.FileDir
            gExportReportDrive = dlgFile.FileDrive


            sRptName = dlgFile.FilePrefix
            Dim sFileExt As String = dlgFile.FileExtension

            iExportFormat = dlgFile.FileFormat


            ' Rebinds the six-column subreport by name to the list table and refreshes the report
            ' before exporting.
            Listreport.OpenSubreport("6ColumnListReport.rpt").SetDataSource(PanelListTable)
            Listreport.Refresh()
            Dim oExportOptionsHTML As New HTMLFormatOptions
            Dim oPdfRtfWordFormatOptions As New PdfRtfWordFormatOptions()
            ' PDF, RTF and Word exports share one options object covering page 1 to the last page
            ' the viewer's page view reports.
            oPdfRtfWordFormatOptions.FirstPageNumber = 1

            Dim pv As PageView = CrystalReportViewer1.Controls(0)
            oPdfRtfWordFormatOptions.LastPageNumber = pv.GetLastPageNumber
            oPdfRtfWordFormatOptions.UsePageRange = True

            With Listreport
                With .ExportOptions
                    Dim DestOptions As New DiskFileDestinationOptions()
                    ' The destination is the dialog list's path joined with a backslash and the
                    ' file name, e.g. path C:\Reports and name list.pdf give C:\Reports\list.pdf.
                    DestOptions.DiskFileName = dlgFile.lstFileName.Path & "\" & dlgFile.FileName
                    .DestinationOptions = DestOptions
                    .ExportDestinationType = ExportDestinationType.DiskFile

                    Select Case iExportFormat
                        Case ExportFormats.efPDF
                            .ExportFormatType = ExportFormatType.PortableDocFormat
                            .FormatOptions = oPdfRtfWordFormatOptions
                            sCaption = "'" & ReportTitle & "' " & ReportText(1002)

                        Case ExportFormats.efRTF
                            .ExportFormatType = ExportFormatType.RichText
                            .FormatOptions = oPdfRtfWordFormatOptions
                            sCaption = "'" & ReportTitle & "' " & ReportText(1003)

                        ' HTML goes through ExportToDisk with its own format and path instead of
                        ' ExportOptions, so Export is skipped for it below.
                        Case ExportFormats.efHTML

                            Dim strFilenameDestination As String = dlgFile.lstFileName.Path & "\" & dlgFile.FileName
                            Listreport.ExportToDisk(ExportFormatType.HTML40, strFilenameDestination)
                            sCaption = "'" & ReportTitle & "' " & ReportText(1006)

                        ' Excel uses fresh default ExcelFormatOptions rather than the page-range
                        ' options.
                        Case ExportFormats.efExcel
                            .ExportFormatType = ExportFormatType.Excel
                            .FormatOptions = New ExcelFormatOptions()
                            sCaption = "'" & ReportTitle & "' " & ReportText(1005)

                        Case ExportFormats.efWord
                            .ExportFormatType = ExportFormatType.WordForWindows
                            .FormatOptions = oPdfRtfWordFormatOptions
                            sCaption = "'" & ReportTitle & "' " & ReportText(1007)

                    End Select

                    ' One Export call writes the file with the options set above for PDF, RTF,
                    ' Excel and Word.
                    If (iExportFormat <> ExportFormats.efHTML) Then
                        Listreport.Export()
                    End If
                End With
            End With

            If lRtn Then
                Err.Raise(vbObjectError + 6304)
            End If


            ' Display the Report Saved Successfully message , only if the export method is Export to Disk
            lRtn = goClientCallback.CallBack(CShort(34), "", sCaption, "", "", "")
            ' After a successful export, the client callback receives the quoted title plus the
            ' localized format text; a non-zero result raises an error handled below.
            If lRtn Then
                Err.Raise(vbObjectError + 6703)
            End If
        Else
            ' Cancelling writes nothing and returns 0.
            bDoExport = True  ' User canceled file dialog
        End If

        ' Error handling is turned off before cleanup, so leaving the function cannot enter
        ' ErrorHandler again.
        On Error Resume Next
        dlgFile = Nothing
        Exit Function
ErrorHandler:
        ' Assigning to the function name returns the error number to SaveReport, which raises its
        ' own error from it.
        ExportReports = Err.Number
        gErrObj.Add(Err.Number.ToString, , , , Today, TimeOfDay(), , "mcMODULE_NAME", "ExportReports()", , , , , gWarningLevel)
        gErrObj.AddlText = ""
        gErrObj.MsgBox_Renamed()
        gErrObj.LogError()

    End Function


    ''' <summary>
    ''' Opens the account information dialog modally; when it raises OnEditAccountInformation,
    ''' CallEditAccountInformation applies the changes to the displayed report.
    ''' </summary>
    Private Function Customize() As Long

        objEditAccountInformation = New EditAccountInformation()
        AddHandler objEditAccountInformation.OnEditAccountInformation, AddressOf Me.CallEditAccountInformation

        objEditAccountInformation.ShowDialog()
        objEditAccountInformation.Dispose()

    End Function
    ''' <summary>
    ''' Applies account settings when refresh is True: shows or hides the logo, rewrites the custom
    ''' texts, moves the first five header objects down and grows the header by gHeaderHeight, grows
    ''' the footer by gFooterHeight, rebinds the viewer and reads the page count again. Each call
    ''' adds to the current sizes, so two calls with gHeaderHeight 200 grow the header by 400 in
    ''' total.
    ''' </summary>
    Private Sub CallEditAccountInformation(ByVal refresh As Boolean)
        Dim Pv As PageView

        If (refresh = True) Then

            ' Image1 in the header holds the logo; its suppression follows gDisplayLogo.
            Dim obj As BlobFieldObject = Listreport.Section2.ReportObjects("Image1")
            If (gDisplayLogo = True) Then
                obj.ObjectFormat.EnableSuppress = False
            Else
                obj.ObjectFormat.EnableSuppress = True
            End If

            SetCustomTextDetails()
            ' The header must hold at least five objects. Both branches make the same net change
            ' and differ only in whether the objects move before or after the section grows. E.g.
            ' height 1000, gHeaderHeight 200, object 0 at 1300: 1200 < 1300, so the objects move
            ' first (object 0 to 1500), then the height becomes 1200.
            If Listreport.Section2.Height + gHeaderHeight < Listreport.Section2.ReportObjects(0).Top Then
                Listreport.Section2.ReportObjects(0).Top = Listreport.Section2.ReportObjects(0).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(1).Top = Listreport.Section2.ReportObjects(1).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(2).Top = Listreport.Section2.ReportObjects(2).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(3).Top = Listreport.Section2.ReportObjects(3).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(4).Top = Listreport.Section2.ReportObjects(4).Top + gHeaderHeight
                Listreport.Section2.Height = Listreport.Section2.Height + gHeaderHeight
            Else
                Listreport.Section2.Height = Listreport.Section2.Height + gHeaderHeight
                Listreport.Section2.ReportObjects(0).Top = Listreport.Section2.ReportObjects(0).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(1).Top = Listreport.Section2.ReportObjects(1).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(2).Top = Listreport.Section2.ReportObjects(2).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(3).Top = Listreport.Section2.ReportObjects(3).Top + gHeaderHeight
                Listreport.Section2.ReportObjects(4).Top = Listreport.Section2.ReportObjects(4).Top + gHeaderHeight
            End If

            ' Footer
            Listreport.Section5.Height = Listreport.Section5.Height + gFooterHeight

            ' Reassigning the source makes the viewer use the changed layout; the tab keeps the
            ' form caption as its name.
            CrystalReportViewer1.ReportSource = Listreport

            ReplaceReportName(CrystalReportViewer1, "", Me.Text)

            ' The page count can change with the new header and footer heights, so m_totalpages is
            ' refreshed for CallGOTO.
            Pv = CrystalReportViewer1.Controls(0)
            Dim totalpages As Integer = Pv.GetLastPageNumber()
            m_totalpages = totalpages

        End If

    End Sub

    ''' <summary>
    ''' Handles FormClosing, so ResetGlobalVariables runs whenever the form starts to close, whether
    ''' the user or code closes it.
    ''' </summary>
    Private Sub OnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ResetGlobalVariables()

    End Sub
    ''' <summary>
    ''' When gLoadFirstTime is False, records the report's header and footer heights, the ten-column
    ''' detail height, the top and bottom margins and the page content height in globals, then
    ''' copies the header and footer heights into the default and previous-value globals. If
    ''' Listreport is Nothing, those copies take whatever the header and footer globals already
    ''' hold.
    ''' </summary>
    Private Sub EditAccountInformationDefault()
        If (gLoadFirstTime = False) Then
            EnableAccountInfoDetails()
            If Listreport IsNot Nothing Then

                ' Header
                gHeaderHeight = Listreport.Section2.Height

                ' Footer
                gFooterHeight = Listreport.Section5.Height


                ' Detail
                gDetailSection = Listreport.D_10ColumnListReport.Height

                ' Top Margin, Bottom Margin
                gTopMargin = Listreport.PrintOptions.PageMargins.topMargin
                gBottomMargin = Listreport.PrintOptions.PageMargins.bottomMargin


                ' Page Height
                gPageHeight = Listreport.PrintOptions.PageContentHeight
            End If

            gDefaultHeaderHeight = gHeaderHeight
            gDefaultFooterHeight = gFooterHeight
            gHeaderPrevVal = gHeaderHeight
            gFooterPrevVal = gFooterHeight
        End If

    End Sub
    ''' <summary>
    ''' Writes gAcctInfo's three custom texts into the header's CustomText1, CustomText2 and
    ''' CustomText3 objects. If gAcctInfo does not exist yet, it is created and filled by
    ''' GetCustomTextDetails first; if Listreport is Nothing, nothing is written.
    ''' </summary>
    Private Sub SetCustomTextDetails()

        ' display all the current custom text values 
        Dim tObj As TextObject
        If (gAcctInfo Is Nothing) Then
            gAcctInfo = New clsAccountInfo
            GetCustomTextDetails()
        End If

        If (Listreport IsNot Nothing) Then
            tObj = Listreport.Section2.ReportObjects("CustomText1")
            tObj.Text = gAcctInfo.CustomText1

            tObj = Listreport.Section2.ReportObjects("CustomText2")
            tObj.Text = gAcctInfo.CustomText2

            tObj = Listreport.Section2.ReportObjects("CustomText3")
            tObj.Text = gAcctInfo.CustomText3
        End If

    End Sub

End Class
