' Shows a two-dimensional string grid as a Crystal Reports list report in a viewer form, with its
' own toolbar, keyboard shortcuts and a logo the user can change. The data constructor copies the
' grid into a data table, puts a leading "@" on the heading-row cells, and adds the toolbar. The
' Load handler then builds the main report, binds the logo read from the registry path, and picks
' the subreport whose layout matches the column count. Toolbar clicks and Ctrl key combinations
' both call the same print, save, search, logo, zoom and paging helpers. The page total captured
' on load sets the upper limit for the go-to-page dialog.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Drawing
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class PrintListCrystalReport
	
	''' <summary>
	''' Windows message identifiers for key-down and system key-down (Alt-modified) keystrokes;
	''' ProcessCmdKey acts only on these two messages.
	''' </summary>
	Private Const WM_KEYDOWN As Integer = 256 '&H100
	Private Const WM_SYSKEYDOWN As Integer = 260 '&H104

	''' <summary>
	''' Designer constructor: it builds the controls but creates none of the data tables, the
	''' toolbar or the column list that the data constructor sets up.
	''' </summary>
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	''' <summary>
	''' Row 0 of pData holds the column headings and the later rows hold the values. Column index 0
	''' of the grid is never read.
	''' </summary>
	Public Sub New(ByRef pData As String(,), ByVal sTitle As String)
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		
		Listreport = New MainListReport()
		SetMainListReportFields(Listreport)
		PanelListTable = New DataSetListReport.ForListReportDataTable()
		sData = pData
		ReportTitle = sTitle
		' A grid declared (3, 4) gives NumofColRecords = 4 and NumofRowRecords = 3. The loop below
		' then copies rows 0 to 2 and columns 1 to 4, and Load later selects the 4-column
		' subreport.
		NumofColRecords = UBound(sData, 2)
		NumofRowRecords = UBound(sData, 1)
		LogoTable = New LogoDataset.LogoTableDataTable()
		
		' ColList keeps the plain heading text from row 0, without the "@" marker.
		ColList = New System.Collections.ArrayList
		
		' Rows run from 0 to one less than the first-dimension upper bound. Each grid column iCol
		' goes to table column ordinal iCol, so table column 0 is not filled here.
		For iRow = 0 To NumofRowRecords - 1
			If iRow = 0 Then
				PanelListRow = PanelListTable.NewForListReportRow()
				For iCol = 1 To NumofColRecords
					ColList.Add(sData(iRow, iCol).ToString)
					
					' Heading cells are stored with "@" prepended, so "Name" becomes "@Name" in
					' the table while ColList keeps "Name".
					PanelListRow(iCol) = sData(iRow, iCol).Insert(0, "@")
				Next 
				PanelListTable.AddForListReportRow(PanelListRow)
			Else
				PanelListRow = PanelListTable.NewForListReportRow()
				For iCol = 1 To NumofColRecords
					PanelListRow(iCol) = sData(iRow, iCol)
				Next 
				PanelListTable.AddForListReportRow(PanelListRow)
			End If
		Next 
		' The toolbar is created in code and placed at the form origin. Its button and zoom events
		' feed OnToolbarClick and OnZoomClick.
		ToolbarNotesReport = New ToolbarControl(False)
		ToolbarNotesReport.Location = New System.Drawing.Point(0, 0)
		AddHandler ToolbarNotesReport.OnToolbarButtonClick, AddressOf Me.OnToolbarClick
		AddHandler ToolbarNotesReport.OnZoom, AddressOf Me.OnZoomClick
		Me.Controls.Add(ToolbarNotesReport)
	End Sub

	''' <summary>
	''' Compares the button's enum name with each member's name, so a value that matches no case is
	''' ignored.
	''' </summary>
	Private Sub OnToolbarClick(ByVal ButtonName As tbButton)

		Dim Button As String = ButtonName.ToString
		Select Case Button
			
			
			Case tbButton.Print.ToString
				PrintReport()
				
				
			Case tbButton.SaveAs.ToString
				SaveReport()
				
			Case tbButton.Search.ToString
				SearchText()
				
			Case tbButton.ChangeLogo.ToString
				ChangeMainLogo()
				
			Case tbButton.FirstRecord.ToString
				CrystalReportViewer1.ShowFirstPage()
				
			Case tbButton.PreviousRecord.ToString
				CrystalReportViewer1.ShowPreviousPage()

				
			Case tbButton.NextRecord.ToString
				CrystalReportViewer1.ShowNextPage()
				
			Case tbButton.LastRecord.ToString
				CrystalReportViewer1.ShowLastPage()
			Case tbButton.GotoRecord.ToString
				GotoPageNumber()
		End Select
	End Sub
	
	''' <summary>
	''' The GOTOPage dialog is modal and reports the chosen number to CallGOTO through its OnGoto
	''' event.
	''' </summary>
	Private Sub GotoPageNumber()
		m_gotoPage = New GOTOPage
		AddHandler m_gotoPage.OnGoto, AddressOf CallGOTO
		m_gotoPage.ShowDialog()
	End Sub
	
	''' <summary>
	''' Requests above m_totalpages, the last page number read in Load, are clamped to that last
	''' page. For example, with 12 pages a request for 20 shows page 12, while values at or below
	''' the total pass straight through.
	''' </summary>
	Private Sub CallGOTO(ByVal pagenum As Integer)
		If pagenum <= m_totalpages Then
			CrystalReportViewer1.ShowNthPage(pagenum)
		ElseIf pagenum > m_totalpages Then
			CrystalReportViewer1.ShowNthPage(m_totalpages)
		End If
	End Sub
	
	''' <summary>
	''' The custom zoom dialog opens from the toolbar's Custom choice or from Ctrl+Z, and its OnZoom
	''' event supplies a percentage to CallZoom.
	''' </summary>
	Private Sub ZoomReport()
		m_customZoom = New Zoom
		AddHandler m_customZoom.OnZoom, AddressOf CallZoom
		m_customZoom.ShowDialog()
	End Sub
	
	Private Sub SearchText()
		m_searchtext = New SearchText()
		AddHandler m_searchtext.OnSearch, AddressOf CallSearch
		m_searchtext.ShowDialog()
	End Sub
	
	''' <summary>
	''' When SearchForText returns False, the user gets the information message built from
	''' ReportText(587) and ReportText(588).
	''' </summary>
	Private Sub CallSearch(ByVal str As String)
		
		
		If CrystalReportViewer1.SearchForText(str.ToString) = False Then
			MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub
	
	''' <summary>
	''' Maps each fixed zoom choice to its percentage for CallZoom. Custom opens the zoom dialog
	''' instead, and any other value does nothing.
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
		CrystalReportViewer1.Zoom(zoomval)
	End Sub
	
	
	''' <summary>
	''' keyData carries the modifiers together with the key, so Keys.Control Or Keys.P matches
	''' Ctrl+P but not Ctrl+Shift+P. Returning True marks the key as handled. Unmatched key-down
	''' messages go to the base class, and messages of any other kind return False without calling
	''' it. Here Ctrl+C changes the logo, and Ctrl+I, R, N and L page through the report.
	''' </summary>
	Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

		If (msg.Msg = WM_KEYDOWN) Or (msg.Msg = WM_SYSKEYDOWN) Then
			Select Case keyData
				
				
				Case Keys.Control Or Keys.P
					PrintReport()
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
			Return MyBase.ProcessCmdKey(msg, keyData)
		End If
		Return False
	End Function
	
	''' <summary>
	''' Prints through the viewer, then logs the print through goClientCallback. For a title "Sales"
	''' the logged text is "'Sales' " followed by ReportText(1001) and " Printer". If the viewer's
	''' PrintReport throws, the log call is skipped.
	''' </summary>
	Private Sub PrintReport()
		Dim lRetVal As Long
		Dim sStringParam1 As String
		Dim myerr As Exception
		
		Try
			CrystalReportViewer1.PrintReport()
			sStringParam1 = "'" & ReportTitle & "' " & ReportText(1001) & " Printer"
			
			
			' A non-zero return from the log callback raises an error that the Catch reports.
			' Both a print failure and a logging failure are shown to the user.
			lRetVal = goClientCallback.CallBack(CShort(34), "", sStringParam1, "", "", "")
			If lRetVal Then
				Err.Raise(-2147214801, , )
			End If
			
		Catch myerr
			MsgBox(myerr.Message.ToString)
		End Try
	End Sub
	
	''' <summary>
	''' When the form was built with the data constructor, PanelListTable, LogoTable and
	''' NumofColRecords are already filled here, and the report object made in the constructor is
	''' replaced by a fresh one before it is configured. Any exception, such as a missing or
	''' unreadable logo file, shows its message and skips every later step, including binding the
	''' report to the viewer and reading the page count.
	''' </summary>
	Private Sub PrintListCrystalReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim Data As System.IO.BinaryReader
		Dim LogoFile As String
		Dim fs As System.IO.FileStream
		Dim i, ii, PageCount As Integer
		Dim ReportDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
		Dim pView As CrystalDecisions.Windows.Forms.PageView
		Dim StatusBar As StatusBar
		Dim CrystalPanels As StatusBar.StatusBarPanelCollection
		Dim mainPanel As StatusBarPanel
		Try
			Listreport = New MainListReport()
			SetMainListReportFields(Listreport)
			'read from registry path for setting logo in report
			LogoFile = ReadFromRegistry("RPS", "Setup", "LogoPath", "")
			
			' The whole logo file is read into one byte array and stored as the "Image" value of a
			' single row, which the main report binds to below.
			fs = New System.IO.FileStream(LogoFile, System.IO.FileMode.Open)
			Data = New System.IO.BinaryReader(fs)
			
			LogoRow = LogoTable.NewLogoTableRow()
			LogoRow("Name") = "Logo"
			LogoRow("Image") = Data.ReadBytes(Data.BaseStream.Length)
			LogoTable.AddLogoTableRow(LogoRow)
			fs.Close()
			Data.Close()
			
			' Turns suppression on for every section that contains at least one report object,
			' repeating the assignment once per object. Sections with no objects keep their
			' designed setting. Section2 and Section5 are then shown again, and the section for
			' the matching column subreport is shown further down.
			For i = 0 To Listreport.ReportDefinition.Sections.Count - 1
				For ii = 0 To Listreport.ReportDefinition.Sections(i).ReportObjects.Count - 1
					Listreport.ReportDefinition.Sections(i).SectionFormat.EnableSuppress = True
				Next ii
			Next i
			Listreport.Section2.SectionFormat.EnableSuppress = False
			Listreport.Section5.SectionFormat.EnableSuppress = False
			Listreport.SetDataSource(LogoTable)
			
			' The choice is made on the column count as text, and only counts 1 to 31 match. For
			' an empty table or any other count, no subreport section is shown or bound, and
			' ReportDoc is still Nothing when it is passed on below.
			If PanelListTable.Rows.Count > 0 Then
				Select Case NumofColRecords.ToString()
					Case "1"
						Listreport.D_1ColumnListReport.SectionFormat.EnableSuppress = False
						' Each case follows the same pattern: show the n-column section, bind
						' PanelListTable to the subreport of the same name, and keep that
						' subreport in ReportDoc for the header setup.
						Listreport.OpenSubreport("1ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("1ColumnListReport.rpt")
						
					Case "2"
						Listreport.D_2ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("2ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("2ColumnListReport.rpt")
						
					Case "3"
						Listreport.D_3ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("3ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("3ColumnListReport.rpt")
						
					Case "4"
						Listreport.D_4ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("4ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("4ColumnListReport.rpt")
						
					Case "5"
						Listreport.D_5ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("5ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("5ColumnListReport.rpt")
						
					Case "6"
						Listreport.D_6ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("6ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("6ColumnListReport.rpt")
						
					Case "7"
						Listreport.D_7ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("7ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("7ColumnListReport.rpt")
						
					Case "8"
						Listreport.D_8ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("8ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("8ColumnListReport.rpt")
						
					Case "9"
						Listreport.D_9ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("9ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("9ColumnListReport.rpt")
						
					Case "10"
						Listreport.D_10ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("10ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("10ColumnListReport.rpt")
						
					Case "11"
						Listreport.D_11ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("11ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("11ColumnListReport.rpt")
						
					Case "12"
						Listreport.D_12ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("12ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("12ColumnListReport.rpt")
						
					Case "13"
						Listreport.D_13ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("13ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("13ColumnListReport.rpt")
						
					Case "14"
						Listreport.D_14ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("14ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("14ColumnListReport.rpt")
						
					Case "15"
						Listreport.D_15ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("15ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("15ColumnListReport.rpt")
						
					Case "16"
						Listreport.D_16ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("16ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("16ColumnListReport.rpt")
						
					Case "17"
						Listreport.D_17ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("17ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("17ColumnListReport.rpt")
						
					Case "18"
						Listreport.D_18ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("18ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("18ColumnListReport.rpt")
						
					Case "19"
						Listreport.D_19ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("19ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("19ColumnListReport.rpt")
						
					Case "20"
						Listreport.D_20ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("20ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("20ColumnListReport.rpt")
						
					Case "21"
						Listreport.D_21ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("21ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("21ColumnListReport.rpt")
						
					Case "22"
						Listreport.D_22ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("22ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("22ColumnListReport.rpt")
						ReportDoc = Listreport.OpenSubreport("22ColumnListReport.rpt")
						
					Case "23"
						Listreport.D_23ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("23ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("23ColumnListReport.rpt")
						
					Case "24"
						Listreport.D_24ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("24ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("24ColumnListReport.rpt")
						
					Case "25"
						Listreport.D_25ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("25ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("25ColumnListReport.rpt")
						
					Case "26"
						Listreport.D_26ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("26ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("26ColumnListReport.rpt")
						
					Case "27"
						Listreport.D_27ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("27ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("27ColumnListReport.rpt")
						
					Case "28"
						Listreport.D_28ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("28ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("28ColumnListReport.rpt")
						
					Case "29"
						Listreport.D_29ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("29ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("29ColumnListReport.rpt")
						
					Case "30"
						Listreport.D_30ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("30ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("30ColumnListReport.rpt")
						
					Case "31"
						Listreport.D_31ColumnListReport.SectionFormat.EnableSuppress = False
						Listreport.OpenSubreport("31ColumnListReport.rpt").SetDataSource(PanelListTable)
						ReportDoc = Listreport.OpenSubreport("31ColumnListReport.rpt")
						
						
				End Select
			End If
			' Receives the chosen subreport together with the table whose first row holds the
			' "@"-prefixed headings.
			SetHeaderValuesListReportFields(ReportDoc, PanelListTable)
			RptTextTitle = Listreport.ReportDefinition.ReportObjects.Item("TextTitle") 'Main List Report Title
			RptTextTitle.Text = ReportTitle
			CrystalReportViewer1.ReportSource = Listreport
			' ReplaceReportName must receive the previous TAB_NAME before the next line overwrites
			' it with the new title, so these two lines must keep their order.
			ReplaceReportName(CrystalReportViewer1, TAB_NAME, ReportTitle)
			TAB_NAME = ReportTitle
			Me.Text = ReportTitle
			' Depends on the viewer's child control order: index 0 is taken as the page view and
			' index 4 as the status bar. With a different layout, the late-bound conversion would
			' fail and control would pass to the Catch.
			pView = CrystalReportViewer1.Controls(0)
			PageCount = pView.GetLastPageNumber()
			' m_totalpages is set here and is the upper limit CallGOTO clamps to.
			m_totalpages = PageCount
			StatusBar = CrystalReportViewer1.Controls(4)
			CrystalPanels = StatusBar.Panels
			mainPanel = CrystalPanels(1)
			' Panel 1 shows ReportText(586) followed by the page count, so a count of 7 appends
			' "7".
			mainPanel.Text = ReportText(586) & PageCount.ToString
		Catch ex As Exception
			MsgBox(ex.Message.ToString)
		End Try
	End Sub
	''' <summary>
	''' Checks, saves and applies a new logo. Image.FromFile serves only to check that the file
	''' loads as an image and is disposed at once, so a file that fails throws before the registry
	''' or the logo table is touched. The file is then read again as raw bytes with read sharing,
	''' and the report is rebound and refreshed so the viewer shows the new image.
	''' </summary>
	Private Sub ChangeMainLogo()
		Dim LogoFileName As String = ""
		Dim OFile As New OpenFileDialog()
		With OFile
			.Filter = ReportText(584)
			.Title = ReportText(585)
		End With
		Dim fs As System.IO.FileStream
		Dim Data As System.IO.BinaryReader
		Try
		If OFile.ShowDialog = DialogResult.OK Then
					Dim image1 As Image = Image.FromFile(OFile.FileName)
					image1.Dispose()
					WriteToRegistry("RPS", "Setup", "LogoPath", OFile.FileName)
					LogoFileName = OFile.FileName
					' Clearing first keeps the table at one logo row; without it, the new row
					' would be added next to the old one.
					LogoTable.Clear()
					fs = New System.IO.FileStream(LogoFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read) 'open file
					Data = New System.IO.BinaryReader(fs)
					LogoRow = LogoTable.NewLogoTableRow()
					LogoRow("Name") = "Logo"
					LogoRow("Image") = Data.ReadBytes(Data.BaseStream.Length)
					LogoTable.AddLogoTableRow(LogoRow)
					Listreport.SetDataSource(LogoTable)
					CrystalReportViewer1.ReportSource = Listreport
					fs.Close()
					Data.Close()
					CrystalReportViewer1.RefreshReport()
				End If
		Catch ex As Exception
			MsgBox(ex.Message.ToString)
		End Try
	End Sub

End Class
