' Shows one account note as a Crystal report in a viewer with its own toolbar and keyboard
' shortcuts. The constructor keeps the note and heading texts and builds the report and an empty
' data table. When the viewer loads, a single row is built from those texts, the account details
' read through gAcctInfo and an optional logo file, and then bound to the report. Toolbar buttons
' and Ctrl key combinations both lead to the same print, save, search, logo, paging and zoom
' helpers. The page count taken at load is kept in totalpages and caps the go-to-page request.
Option Strict Off
Option Explicit On

Imports System.IO
Imports NET_ErrorObject.clsErrorObject
Imports CrystalDecisions.CrystalReports.Engine
Public Class NotesReportsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    ''' <summary>
    ''' Field labels are set here once and again after data is bound on viewer load. The toolbar is
    ''' created in code after InitializeComponent and docked to the top, and its button and zoom
    ''' events are wired to the handlers below.
    ''' </summary>
    Public Sub New(ByVal pWindowText As String, ByVal pReportText As String, ByVal pNotesText As String, ByRef gAcctInfo As clsAccountInfo)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        WindowText = pWindowText
        NotesReportText = pReportText
        NotesText = pNotesText
        NotesReport = New NotesReport()
        SetMainListReportFields(NotesReport)
        noteTable = New NotesReportData.Notes_ReportDataTable
        SetNotesReportFieldNames()

        ToolbarNotesReport = New ToolbarControl(False)
        ToolbarNotesReport.Dock = DockStyle.Top
        AddHandler ToolbarNotesReport.OnToolbarButtonClick, AddressOf OnToolbarClick
        AddHandler ToolbarNotesReport.OnZoom, AddressOf OnZoomClick
        Me.Controls.Add(ToolbarNotesReport)
    End Sub

    Dim WindowText As String
    Private NotesReportText As String
    Private NotesText As String
    Private NotesReport As NotesReport
    Private indexCol As Integer
    Private noteTable As NotesReportData.Notes_ReportDataTable
    Private noteRow As NotesReportData.Notes_ReportRow
    Private ToolbarNotesReport As ToolbarControl
    Private searchtextObj As SearchText
    Private customZoomObj As Zoom
    Private gotoPageObj As GOTOPage
    ''' <summary>
    ''' Last page number read from the viewer on load; it stays zero until the viewer has loaded.
    ''' </summary>
    Private totalpages As Integer
    ''' <summary>
    ''' Windows message codes for key-down and system key-down, so that ProcessCmdKey acts only on
    ''' key presses.
    ''' </summary>
    Const WM_KEYDOWN As Integer = &H100
    Const WM_SYSKEYDOWN As Integer = &H104
    ''' <summary>
    ''' Builds the report data when the viewer loads. The row holds the note text, note type and
    ''' account details. After binding, the viewer's first child control is taken as its page view
    ''' to read the last page number, and its child at index 4 is taken as its status bar, whose
    ''' second panel shows that count.
    ''' </summary>
    Private Sub CrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalNotesReport.Load
        Dim strpath As String = ""
        Dim logopath As String
        Dim fs As FileStream
        Dim br As System.IO.BinaryReader
        logopath = ReadFromRegistry("RPS", "Setup", "LogoPath", strpath)
        fs = Nothing
        br = Nothing
        Try
        ' With an empty registry logo path no stream is opened, so br stays Nothing and the Logo
        ' column is left unset below.
        If logopath <> "" Then
            fs = New FileStream(logopath, FileMode.Open, FileAccess.Read, FileShare.Read)
            br = New System.IO.BinaryReader(fs)
        End If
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
        ' The whole logo file is read in one call, its stream length converted to Integer.
        If br IsNot Nothing Then noteRow.Item("Logo") = br.ReadBytes(CInt(br.BaseStream.Length))
        noteTable.AddNotes_ReportRow(noteRow)
        NotesReport.SetDataSource(noteTable)
        CrystalNotesReport.ReportSource = NotesReport
        Dim x As Integer
        Dim pageview As CrystalDecisions.Windows.Forms.PageView
        pageview = CrystalNotesReport.Controls.Item(0)
        x = pageview.GetLastPageNumber()
        totalpages = x
        ' Labels are set again now that the data is bound; the constructor already set them once.
        SetNotesReportFieldNames()
        ' Streams are closed once the bytes are in the row; the Finally block closes them again,
        ' which has no further effect on closed streams.
        If fs IsNot Nothing Then fs.Close()
        If br IsNot Nothing Then br.Close()
        CrystalNotesReport.RefreshReport()
        Dim sts As StatusBar
        Dim stspanel As StatusBarPanel
        sts = CrystalNotesReport.Controls.Item(4)
        stspanel = sts.Panels.Item(1)
        ' For example, a last page number of 3 shows ReportText(586) followed by "3".
        stspanel.Text = ReportText(586) & x.ToString
        Finally
            If br IsNot Nothing Then br.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Gives each label text object in Section2 its localized caption. Names are compared without
    ''' regard to case by upper-casing both the object name and the NotesReportFields enum name;
    ''' objects that are not TextObject, or match no case, keep their text.
    ''' </summary>
    Private Sub SetNotesReportFieldNames()
        Dim i As Integer = 0
        For i = 0 To NotesReport.Section2.ReportObjects.Count - 1
            If TypeOf NotesReport.Section2.ReportObjects.Item(i) Is TextObject Then
                Dim myobj As TextObject
                myobj = CType(NotesReport.Section2.ReportObjects.Item(i), TextObject)
                Select Case myobj.Name.ToUpper
                    Case NotesReportFields.TextLabelAccountNumber.ToString.ToUpper
                        myobj.Text = ReportText(565)
                    Case NotesReportFields.TextLabelAccountName.ToString.ToUpper
                        myobj.Text = ReportText(566)
                    Case NotesReportFields.TextLabelPanelType.ToString.ToUpper
                        myobj.Text = ReportText(567)
                    Case NotesReportFields.TextLabelContact.ToString.ToUpper
                        myobj.Text = ReportText(568)
                    Case NotesReportFields.TextLabelAddress.ToString.ToUpper
                        myobj.Text = ReportText(569)
                    Case NotesReportFields.TextLabelVoicePhone.ToString.ToUpper
                        myobj.Text = ReportText(570)
                    Case NotesReportFields.TextLabelDataPhone.ToString.ToUpper
                        myobj.Text = ReportText(571)
                    Case NotesReportFields.TextLabelNotesText.ToString.ToUpper
                        ' An account name of "---" selects caption 913 instead of 912; PrintReport
                        ' tests the same marker.
                        If gAcctInfo.AccountName = "---" Then
                            myobj.Text = ReportText(913)
                        Else
                            myobj.Text = ReportText(912)
                        End If
                End Select
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Matches the clicked button by its enum name; buttons not listed here do nothing.
    ''' </summary>
    Private Sub OnToolbarClick(ByVal ButtonName As tbButton)
        Select Case ButtonName.ToString
            Case tbButton.Print.ToString
                PrintReport()

            Case tbButton.SaveAs.ToString
                SaveReport()
            Case tbButton.Search.ToString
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
        End Select
    End Sub
    ''' <summary>
    ''' Opens the go-to dialog modally; its OnGoto event calls CallGOTO with the chosen page. A new
    ''' dialog and handler are made on each call.
    ''' </summary>
    Private Sub GotoPageNumber()
        gotoPageObj = New GOTOPage
        AddHandler gotoPageObj.OnGoto, AddressOf CallGOTO
        gotoPageObj.ShowDialog()
    End Sub
    Private Sub CallGOTO(ByVal pagenum As Integer)
        ' Requests beyond the last page are capped: with totalpages 4, asking for page 9 shows
        ' page 4. Other values, including zero or negatives, pass unchanged.
        If pagenum <= totalpages Then
            CrystalNotesReport.ShowNthPage(pagenum)
        ElseIf pagenum > totalpages Then
            CrystalNotesReport.ShowNthPage(totalpages)
        End If
    End Sub
    ''' <summary>
    ''' Custom zoom: the dialog's OnZoom event sends its percentage straight to CallZoom.
    ''' </summary>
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
    Private Sub CallSearch(ByVal str As String)
        ' When the viewer finds no match, a localized message and caption are shown.
        If Not CrystalNotesReport.SearchForText(str.ToString) Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Maps each preset to its percentage, so zoom150 calls CallZoom(150); Custom opens the zoom
    ''' dialog instead.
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
        CrystalNotesReport.Zoom(zoomval)
    End Sub
    ''' <summary>
    ''' Lets the user pick a new logo file, saves its path under the same registry value that viewer
    ''' load reads, and rebuilds the single report row with the new logo bytes.
    ''' </summary>
    Private Sub ChangeMainLogo()
        Dim strpath As String = ""
        Dim dlg As New OpenFileDialog
        dlg.Filter = ReportText(584)
        dlg.Title = ReportText(585)

        Dim img As Image
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Loading and then disposing the image checks that the file opens as an image; this
            ' sits outside the Try, so a failure here is raised before the registry is written.
            img = System.Drawing.Image.FromFile(dlg.FileName)
            img.Dispose()
            WriteToRegistry("RPS", "Setup", "LogoPath", dlg.FileName)
            strpath = dlg.FileName
            ' Removing the old row and rebinding the empty table clears the report before the
            ' replacement row is added.
            noteTable.Clear()
            NotesReport.SetDataSource(noteTable)
            Dim fs As FileStream = Nothing
            Dim br As System.IO.BinaryReader = Nothing
            Try
                fs = New FileStream(strpath, FileMode.Open, FileAccess.Read, FileShare.Read)
                br = New System.IO.BinaryReader(fs)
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
                ' Unlike viewer load, the logo is always read here because a file was chosen.
                noteRow.Item("Logo") = br.ReadBytes(CInt(br.BaseStream.Length))
                noteTable.AddNotes_ReportRow(noteRow)
                NotesReport.SetDataSource(noteTable)
                CrystalNotesReport.ReportSource = NotesReport
                SetNotesReportFieldNames()
                fs.Close()
                br.Close()
                CrystalNotesReport.RefreshReport()

            Catch ex As Exception
                ' Read or binding errors are shown to the user; by this point the registry already
                ' holds the new path.
                MessageBox.Show(ex.Message)
            Finally
                If br IsNot Nothing Then br.Close()
                If fs IsNot Nothing Then fs.Close()
            End Try


        End If
    End Sub
    ''' <summary>
    ''' Handles Ctrl shortcuts on key-down or system key-down messages before child controls see
    ''' them, returning True so the key is consumed; unmatched keys go to the base handler. Ctrl+Z
    ''' opens the custom zoom dialog and Ctrl+C changes the logo.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_SYSKEYDOWN Then
            Select Case keyData
                Case (Keys.Control Or Keys.P)
                    PrintReport()
                    Return True
                Case (Keys.Control Or Keys.S)
                    SaveReport()
                    Return True
                Case (Keys.Control Or Keys.C)
                    ChangeMainLogo()
                    Return True
                Case (Keys.Control Or Keys.Z)
                    ZoomReport()
                    Return True
                Case (Keys.Control Or Keys.F)
                    Me.SearchText()
                    Return True
                Case (Keys.Control Or Keys.I)
                    CrystalNotesReport.ShowFirstPage()
                    Return True
                Case (Keys.Control Or Keys.R)
                    CrystalNotesReport.ShowPreviousPage()
                    Return True
                Case (Keys.Control Or Keys.N)
                    CrystalNotesReport.ShowNextPage()
                    Return True
                Case (Keys.Control Or Keys.L)
                    CrystalNotesReport.ShowLastPage()
                    Return True
                Case (Keys.Control Or Keys.G)
                    GotoPageNumber()
                    Return True
            End Select
            Return (MyBase.ProcessCmdKey(msg, keyData))
        End If
    End Function

    ''' <summary>
    ''' Prints through the viewer, then reports the print through goClientCallback with code 34, a
    ''' description, the panel GUID and the account name. For title T and account name A the
    ''' description is 'T - A' followed by ReportText(1001) and " Printer"; with name "---" only 'T'
    ''' is quoted. A nonzero callback result raises an error, and the empty Catch absorbs it and any
    ''' print failure, so nothing is shown.
    ''' </summary>
    Private Sub PrintReport()
        Dim PrintErr As Long
        Dim sDocument As String
        Try
            CrystalNotesReport.PrintReport()
            If gAcctInfo.AccountName = "---" Then
                sDocument = "'" & gAcctInfo.Title & "' " & ReportText(1001) & " Printer"
            Else
                sDocument = "'" & gAcctInfo.Title & " - " & gAcctInfo.AccountName & "' " & ReportText(1001) & " Printer"
            End If

            PrintErr = goClientCallback.CallBack(CShort(34), "", sDocument, gAcctInfo.PanelGUID, gAcctInfo.AccountName)
            If PrintErr Then
                Err.Raise(vbObjectError + 6703)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passes the viewer and the form caption to ReplaceReportName when the form loads.
    ''' </summary>
    Private Sub NotesReportsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReplaceReportName(CrystalNotesReport, "", Me.Text)
    End Sub
End Class
