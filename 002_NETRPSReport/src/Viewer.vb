' Shows a Crystal Reports preview of one panel account's reports, with a list box of master
' reports beside it and a toolbar plus keyboard shortcuts for printing, saving, searching, zooming
' and paging. Loading reads the master-report collection into the list, builds the header and logo
' data on the single Master report, then selects the first entry. Each selection change asks
' DisplayReport for rows and shows the matching detail section and subreport. The page count found
' after each display is kept in totalpages and bounds the go-to-page dialog. Customization, logo
' changes and the dialogs all act on the same masterReport instance, so object moves and header
' texts set on it stay in place across later selections.
#Region " Imports "
Imports System
Imports System.IO
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports Microsoft.VisualBasic
#End Region

''' <summary>
''' List box LBoxParam holds one entry per element of gcolMasterReports, in the same order, so list
''' index i refers to collection item i + 1; the load code and InitReportDialog keep that pairing,
''' including the extra passcode entry appended at the end.
''' </summary>
Public Class Viewer

#Region " Variables "

    'Variable declarations for Paneltable Dataset
    Private PanelTable As PanelDetails.PanelDetailsDataTable
    Private PanelRow As PanelDetails.PanelDetailsRow
    ''' <summary>
    ''' Rows returned by DisplayReport for the selected master; cleared and refilled on every
    ''' selection and handed to the chosen subreport as its data source.
    ''' </summary>
    Private PanelReportsTable As Reportset.ReportSetDataTable
    Private PanelReportsRow As Reportset.ReportSetRow

    'Variable Declaration for the datasets
    Private PanelReport As ReportMasterTemplate
    Private NewReport As PanelReport
    ''' <summary>
    ''' The one report shown in the viewer; created in the constructor and reused for every
    ''' selection, so suppression flags, object positions and texts set on it carry over until
    ''' changed again.
    ''' </summary>
    Private masterReport As Master
    Private saveasReport As FiveColumnReport

    ''' <summary>
    ''' Created by InitReportDialog only when Nothing, and set back to Nothing after each showing,
    ''' so the next opening rebuilds the checked list from the current collection.
    ''' </summary>
    Private objListDialog As ReportsListDialog
    Private searchtextObj As SearchText
    Private customZoomObj As Zoom
    Private gotoPageObj As GOTOPage

    ' Variable declaration for saveAs
    Private totalpages As Integer

    '20040101 - Object declaration for dataset of datatype LogoTable
    Private LogoTable As LogoDataset.LogoTableDataTable
    ''' <summary>
    ''' LogoTable holds at most one row, with the logo bytes and the account address, and is the
    ''' data source of masterReport.
    ''' </summary>
    Private LogoRow As LogoDataset.LogoTableRow

    '20040104 - Object declaration for toolbar
    Private ToolbarReport As ToolbarControl
    Private objEditAccountInformation As EditAccountInformation

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Windows message IDs for key-down and system-key-down; ProcessCmdKey acts on shortcuts only
    ''' for these two messages.
    ''' </summary>
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    ''' <summary>
    ''' Title of the report as last shown in the viewer; passed as the old name to
    ''' ReplaceReportName, then updated to the new selection's text.
    ''' </summary>
    Private TAB_NAME As String = "Main Report"
    Public eReportType As ReportType
    Public sPanelID As String              '## parent window ID

    ''' <summary>
    ''' Builds masterReport and the data tables before Load runs, because the toolbar handlers and
    ''' the selection handler all use them; the toolbar's click and zoom events are routed to
    ''' OnToolbarClick and OnZoomClick.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        masterReport = New Master()
        PanelReportsTable = New Reportset.ReportSetDataTable()
        LogoTable = New LogoDataset.LogoTableDataTable()

        ' This caption is replaced in Form1_Load with one that includes the account name.
        Me.Text = ReportText(557)
        SetMasterReportFields(masterReport)

        ToolbarReport = New ToolbarControl(True)

        ToolbarReport.Location = New System.Drawing.Point(0, 0)
        ToolbarReport.Dock = System.Windows.Forms.DockStyle.Top

        AddHandler ToolbarReport.OnToolbarButtonClick, New ToolbarControl.ClickHandler(AddressOf OnToolbarClick)
        AddHandler ToolbarReport.OnZoom, New ToolbarControl.ZoomHandler(AddressOf OnZoomClick)
        Controls.Add(ToolbarReport)

    End Sub

#End Region

#Region " Form Load Events "

    ''' <summary>
    ''' Deletes the temporary report data file once the form has closed.
    ''' </summary>
    Private Sub Viewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim DatFile As New BRATEZA.DatFileIntegration.DatFileOperations
        DatFile.DeleteTempDatFile("temp_vl_Report.dat")
    End Sub

    ''' <summary>
    ''' Order matters: the master collection and passcode entry must exist before InitReportDialog
    ''' copies them, header sizes are captured by EditAccountInformationDefault before any
    ''' customization moves objects, and AttachLogotoReport binds the logo table before the first
    ''' selection. Any Err.Raise inside the Try surfaces as an exception, so a failed step shows its
    ''' message and skips every later step.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lErr As Long
        Dim lLoop As Integer
        Dim bPasscode As Boolean
        Dim iPasscodeLoc As Integer

        Try

            PanelReport = New ReportMasterTemplate()
            Me.Text = ReportText(971) & " - " & gAcctInfo.AccountName

            GetCustomTextDetails()

            ' Get the PEG Definition
            lErr = GetPegDefinition()
            ' A nonzero result from GetPegDefinition stops the load through the Catch below.
            If lErr <> 0 Then
                'raise an error 
                Err.Raise(-2147215003)
            End If

            ' Instantiate the master collection and load the master reports
            gcolMasterReports = New Microsoft.VisualBasic.Collection
            ' The current account's panel type picks which master reports are read into the new
            ' global collection.
            lErr = ReadMasterReportInfo(CLng(gAcctInfo.PanelTypeID), gcolMasterReports)
            If lErr <> 0 Then
                'raise an error 
                Err.Raise(-2147215302)
            End If

            ' 1/23/04  Access - Handles Project M does not find users 
            ' New Code - start
            glPanelTypeID = 59
            ' gsListColName is replaced by a new collection holding the passcode column title in
            ' each supported language.
            gsListColName = Nothing
            gsListColName = New Collection
            gsListName = GetMultiString(10678)
            gsListColName.Add("User Passcode")
            gsListColName.Add("Code utilisateur")
            gsListColName.Add("Codice di accesso utente")
            gsListColName.Add("Användarkod")
            gsListColName.Add("Contraseñas del usuario")
            gsListColName.Add("Benutzerpincode")
            gsListColName.Add("Brukerkode")
            gsListColName.Add("Gebruikers-PIN-code")
            gsListColName.Add("Код пользователя")
            ' glSecPasscode is a text ID; it is passed to ReportText below to get the passcode
            ' entry's display text.
            glSecPasscode = 147
            glTitleSecPasscode = 148
            ' 1/23/04  Access - Handles Project M does not find users 
            ' New Code - Stop

            For lLoop = 1 To gcolMasterReports.Count
                'Format the name for this master if needed.
                Dim sTmpString As String
                ' Each master's display text is compared with gsListName; if several match,
                ' iPasscodeLoc keeps the last one.
                sTmpString = ReportText(gcolMasterReports.Item(lLoop).mlListText_ID)
                LBoxParam.Items.Add(ReportText(gcolMasterReports.Item(lLoop).mlListText_ID))
                If (sTmpString = gsListName) Then
                    bPasscode = True
                    iPasscodeLoc = lLoop
                End If
            Next

            gsSecPasscode = ""
            ' When a master named gsListName exists, the same master object is appended again at
            ' the end of the collection and gets its own list entry with the text gsSecPasscode,
            ' keeping list index i paired with item i + 1. Example: with 7 masters and a match at
            ' item 3, the collection grows to 8, item 8 is item 3 again, and list index 7 shows
            ' the passcode text.
            If (bPasscode) Then

                gcolMasterReports.Add(gcolMasterReports.Item(iPasscodeLoc))
                gsSecPasscode = ReportText(glSecPasscode)
                LBoxParam.Items.Add(gsSecPasscode)
            End If

            ' Initializing the Report Dialog
            InitReportDialog()

            'Populate the edit account information object with the values of 
            'current master report
            EditAccountInformationDefault()

            ' Attaching the logo to the report
            AttachLogotoReport()

            ' Setting the index raises SelectedIndexChanged, which displays the first report; with
            ' an empty list this assignment throws and the Catch shows the message.
            LBoxParam.SelectedIndex = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

#End Region

#Region " Attach Logo to Report "

    ''' <summary>
    ''' Rebuilds the logo table, resets masterReport to a header-and-footer-only state and rebinds
    ''' it. Every section except Section2 and Section5 ends up suppressed, so callers must run the
    ''' selection handler afterwards to show a detail section again.
    ''' </summary>
    Private Sub AttachLogotoReport()
        Dim ilLoop As Integer
        Dim ioLoop As Integer
        Dim LogoPath As String
        ' The logo file is read only when logos are shown and the registry path names an existing
        ' file; otherwise LogoTable keeps whatever rows it already holds.
        If gDisplayLogo = True Then
            LogoPath = ReadFromRegistry("RPS", "Setup", "LogoPath", "")
            If System.IO.File.Exists(LogoPath) Then
                ' Opened read-only with shared read access, so other readers of the logo file are
                ' not blocked.
                Dim LogoFS As New FileStream(LogoPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim LogoBR As New BinaryReader(LogoFS)
                LogoTable.Clear()
                LogoRow = LogoTable.NewLogoTableRow()
                LogoRow("Name") = gAcctInfo.Address
                ' The whole file is read into the Image column in one call, sized by the stream
                ' length.
                LogoRow("Image") = LogoBR.ReadBytes(LogoBR.BaseStream.Length)
                LogoTable.AddLogoTableRow(LogoRow)
                LogoFS.Close()
                LogoBR.Close()
            End If
        End If

        PanelTable = New PanelDetails.PanelDetailsDataTable()
        PanelTable.TableName = "PanelDetailsTable"
        PanelRow = PanelTable.NewPanelDetailsRow()
        PanelRow.Item("Parameter") = ""
        PanelRow.Item("Account Name") = "--"
        PanelRow.Item("Account Number") = "--"
        PanelRow.Item("Contact") = "--"
        PanelRow.Item("Address") = "--"
        PanelRow.Item("Voice Phone") = "--"
        PanelRow.Item("Data Phone") = "--"
        PanelRow.Item("Panel") = "--"
        PanelTable.AddPanelDetailsRow(PanelRow)
        ' Header texts are set again from gAcctInfo each time the logo is attached.
        SetMasterReportFields(masterReport)
        SetMasterReportDataFields()

        ' Suppresses each section that holds report objects, then shows Section2 and Section5
        ' again, so only the title header and footer stay visible until a detail section is
        ' chosen.
        For ilLoop = 0 To masterReport.ReportDefinition.Sections.Count - 1
            For ioLoop = 0 To masterReport.ReportDefinition.Sections(ilLoop).ReportObjects.Count - 1
                masterReport.ReportDefinition.Sections(ilLoop).SectionFormat.EnableSuppress = True
            Next
        Next
        masterReport.Section2.SectionFormat.EnableSuppress = False
        masterReport.Section5.SectionFormat.EnableSuppress = False

        ' The logo table is the main report's data source; subreports get their own table in the
        ' selection handler.
        masterReport.SetDataSource(LogoTable)
    End Sub

#End Region

#Region " SetMasterReportDataFields "

    ''' <summary>
    ''' Fills each Section2 text object whose name matches a MasterReportDataFields member, compared
    ''' without case, with the matching gAcctInfo value. Other objects are left unchanged, and no
    ''' suppression flag is touched here.
    ''' </summary>
    Private Sub SetMasterReportDataFields()
        Dim ilLoop As Integer
        Dim MasterReportText As CrystalDecisions.CrystalReports.Engine.TextObject
        For ilLoop = 0 To masterReport.Section2.ReportObjects.Count - 1
            If TypeOf masterReport.Section2.ReportObjects.Item(ilLoop) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                MasterReportText = masterReport.Section2.ReportObjects.Item(ilLoop)
                MasterReportText.Top = MasterReportText.Top
                Select Case MasterReportText.Name.ToUpper()
                    Case MasterReportDataFields.TextAccountNumber.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.AccountNumber
                    Case MasterReportDataFields.TextAccountName.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.AccountName
                    Case MasterReportDataFields.TextPanelType.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.PanelTypeName
                    Case MasterReportDataFields.TextContact.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.Contact
                    Case MasterReportDataFields.TextAddress.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.Address
                    Case MasterReportDataFields.TextVoicePhone.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.VoicePhone
                    Case MasterReportDataFields.TextDataPhone.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.DataPhone
                    Case MasterReportDataFields.TextTitle.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.Title
                    Case MasterReportDataFields.CustomText1.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.CustomText1
                    Case MasterReportDataFields.CustomText2.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.CustomText2
                    Case MasterReportDataFields.CustomText3.ToString.ToUpper()
                        MasterReportText.Text = gAcctInfo.CustomText3
                    Case Else
                End Select

            End If
        Next
    End Sub

#End Region

#Region " Release Global Variables "

    ''' <summary>
    ''' Releases the PEG object loaded by GetPegDefinition when the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        PEG.Destroy()
        MyBase.OnClosed(e)
    End Sub

#End Region

#Region " Events for Format Multiple Reports "

#Region " Show Multiple Reports "

    ''' <summary>
    ''' Builds the list dialog if needed and shows it modally, then disposes it and clears the field
    ''' so the next opening rebuilds it.
    ''' </summary>
    Private Sub BtnMultipleReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMultipleReports.Click
        Try
            InitReportDialog()
            objListDialog.ShowDialog()
            objListDialog.Dispose()
            objListDialog = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region " Master Report Changed event "

    ''' <summary>
    ''' Toolbar buttons are matched by enum name. Navigation buttons drive the viewer directly, and
    ''' the rest go to the routines below. A button not listed here does nothing.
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
            Case tbButton.MultipleReports.ToString()
                FormatMultipleReports()
            Case tbButton.Customize.ToString()
                Customize()
        End Select
    End Sub

#End Region

#Region " ZoomClick Event for Toolbar "

    ''' <summary>
    ''' Fixed zoom choices become percentages for CallZoom; Custom opens the zoom dialog, which
    ''' sends its value back through the same CallZoom.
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

#End Region

#End Region

#Region " ChangeMainLogo "

    ''' <summary>
    ''' Lets the user pick a new logo file, stores its path and rebuilds the shown report around it.
    ''' </summary>
    Private Sub ChangeMainLogo()
        Dim LogoPath2 As String = ""
        Dim dlg As New OpenFileDialog
        Dim tmpImage As System.Drawing.Image

        dlg.Filter = ReportText(584)
        dlg.Title = ReportText(585)
        If dlg.ShowDialog = DialogResult.OK Then
            Try
                ' The image is loaded only to check that the file is a readable image, then
                ' disposed at once so the file is not held open.
                tmpImage = System.Drawing.Image.FromFile(dlg.FileName)
                tmpImage.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
                Exit Sub
            End Try
            ' The path must be saved before AttachLogotoReport, because that routine reads the
            ' logo path back from the registry. Image.FromFile runs first, so for a file that is
            ' not a loadable image the error is shown before the path is stored.
            WriteToRegistry("RPS", "Setup", "LogoPath", dlg.FileName)
            AttachLogotoReport()
            ' AttachLogotoReport has just suppressed every detail section, so the selection
            ' handler is rerun to show the current report again.
            LBoxParam_SelectedIndexChanged(Me, Nothing)
            CrystalReportViewer1.ReportSource = masterReport
        End If

    End Sub

#End Region

#Region " GotoPageNumber "

    ''' <summary>
    ''' Opens the go-to-page dialog modally; each page it reports arrives in CallGOTO while the
    ''' dialog is open.
    ''' </summary>
    Private Sub GotoPageNumber()
        gotoPageObj = New GOTOPage()
        AddHandler gotoPageObj.OnGoto, AddressOf CallGOTO
        gotoPageObj.ShowDialog()
        gotoPageObj.Dispose()
    End Sub

#End Region

#Region " ZoomReport "

    ''' <summary>
    ''' Opens the custom zoom dialog modally; each value it raises goes straight to CallZoom.
    ''' </summary>
    Private Sub ZoomReport()
        customZoomObj = New Zoom()
        AddHandler customZoomObj.OnZoom, AddressOf CallZoom
        customZoomObj.ShowDialog()
        customZoomObj.Dispose()
    End Sub

#End Region

#Region " Search Text "

    ''' <summary>
    ''' Opens the search dialog modally; each search it raises is run by CallSearch against the
    ''' report in the viewer.
    ''' </summary>
    Private Sub SearchText()
        searchtextObj = New SearchText()
        AddHandler searchtextObj.OnSearch, New SearchText.SearchHandler(AddressOf CallSearch)
        searchtextObj.ShowDialog()
        searchtextObj.Dispose()
    End Sub

#End Region

#Region " Save Report "

    ''' <summary>
    ''' Exports through ExportReports. A nonzero return is raised and handled at ErrorTrap, which
    ''' records the error number with date and time through gErrObj, shows it and logs it.
    ''' </summary>
    Private Sub SaveReport()
        On Error GoTo ErrorTrap
        Dim lErr As Long
        lErr = ExportReports()
        ' The Long result converts to Boolean, so any nonzero value counts as failure.
        If lErr Then
            'raise an error 
            Err.Raise(-2147215301)
        End If
        On Error Resume Next
        Exit Sub
ErrorTrap:
        With gErrObj
            .Add(Err.Number.ToString, , , , Today, TimeOfDay, , "mcMODULE_NAME", "SaveAs()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
        End With
    End Sub

#End Region

#Region " Format Multiple Reports "

    ''' <summary>
    ''' Runs the same sequence as the Multiple Reports button: build if needed, show, dispose,
    ''' clear.
    ''' </summary>
    Private Sub FormatMultipleReports()
        InitReportDialog()
        objListDialog.ShowDialog()
        objListDialog.Dispose()
        objListDialog = Nothing
    End Sub

#End Region

#Region " Call_Events "

#Region " CallSearch "

    ' CALLEVENTS - CALLSEARCH
    Private Sub CallSearch(ByVal str As String)
        Dim returnvalue As Boolean
        ' SearchForText returns False when the text is not found, and the user is then told with a
        ' message box.
        returnvalue = CrystalReportViewer1.SearchForText(str.ToString())
        If Not returnvalue Then
            MessageBox.Show(ReportText(587), ReportText(588), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region " Call_ZOOM "

    ' CALLEVENTS - CALLZOOM
    Private Sub CallZoom(ByVal zoomval As Integer)
        ' zoomval is a percentage; for example, the toolbar's zoom150 arrives here as 150.
        CrystalReportViewer1.Zoom(zoomval)
    End Sub

#End Region

#Region " Call_GOTO "

    'CALLEVENTS - CALLGOTO
    Private Sub CallGOTO(ByVal pagenum As Integer)
        ' A request past the end is clamped to the last page. Example: with totalpages 12, page 20
        ' shows page 12 and page 5 shows page 5. totalpages stays 0 until a report has been
        ' displayed or recounted.
        If pagenum <= totalpages Then
            CrystalReportViewer1.ShowNthPage(pagenum)
        Else
            If pagenum > totalpages Then
                CrystalReportViewer1.ShowNthPage(totalpages)
            End If
        End If
    End Sub

#End Region

#End Region

#Region " MenuItemCustom Click "

    ''' <summary>
    ''' Opens the custom zoom dialog, as the toolbar's Custom zoom choice does.
    ''' </summary>
    Private Sub MenuItemCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZoomReport()
    End Sub

#End Region

#Region " ProcessCmdKey "

    ''' <summary>
    ''' Handles Ctrl shortcuts on key-down messages only. Each listed combination runs its action
    ''' and returns True, so no control receives the key. Other keys go to the base class, and other
    ''' messages return False. Ctrl+C is taken for Customize, so it never reaches a control as a
    ''' copy key.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_SYSKEYDOWN Then
            Select Case keyData
                Case Keys.Control Or Keys.P
                    PrintReport()
                    Return True
                Case Keys.Control Or Keys.S
                    SaveReport()
                    Return True
                Case Keys.Control Or Keys.C
                    Customize()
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
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Else
            Return False
        End If
    End Function

#End Region

#Region " Initializes ReportDialog Form "

    ''' <summary>
    ''' Public so other code can prepare the dialog; it does nothing while objListDialog still
    ''' exists.
    ''' </summary>
    Public Sub InitReportDialog()
        If objListDialog Is Nothing Then
            objListDialog = New ReportsListDialog()
            'Get all the reports from the global master collection

            Dim lLoop As Integer
            For lLoop = 1 To gcolMasterReports.Count
                Dim sTmpString As String
                Dim bIsPasscode As Boolean
                ' Only the last collection item can be the appended passcode entry, and it is
                ' listed with gsSecPasscode. An earlier item with the same name keeps its normal
                ' text. Example: if items 3 and 8 both read gsListName, item 3 appears under that
                ' name and item 8 as the passcode text.
                bIsPasscode = (lLoop = gcolMasterReports.Count)
                sTmpString = ReportText(gcolMasterReports.Item(lLoop).mlListText_ID)
                If (bIsPasscode And sTmpString = gsListName) Then
                    objListDialog.ChkListBoxCollection.Items.Add(gsSecPasscode)
                Else
                    objListDialog.ChkListBoxCollection.Items.Add(ReportText(gcolMasterReports.Item(lLoop).mlListText_ID))
                End If
            Next
        End If
    End Sub

#End Region

#Region " ToolTips "

    Private Sub LBoxParam_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBoxParam.MouseMove
        Dim strToolTip As String
        Dim index As Integer
        strToolTip = ""
        ' IndexFromPoint gives a negative value when the pointer is off every item, and then the
        ' tooltip text is cleared.
        index = LBoxParam.IndexFromPoint(e.Location)
        If index >= 0 And index < LBoxParam.Items.Count Then
            strToolTip = LBoxParam.Items.Item(index).ToString
            ToolTip1.SetToolTip(LBoxParam, strToolTip)
        Else
            ToolTip1.SetToolTip(LBoxParam, strToolTip)
        End If
    End Sub

#End Region

#Region " Customization "

    ''' <summary>
    ''' gDisplayAccountInfo is set before the modal dialog opens; the dialog's
    ''' OnEditAccountInformation event calls back into CallEditAccountInformation.
    ''' </summary>
    Private Sub Customize()
        objEditAccountInformation = New EditAccountInformation()
        AddHandler objEditAccountInformation.OnEditAccountInformation, AddressOf CallEditAccountInformation
        gDisplayAccountInfo = True
        objEditAccountInformation.ShowDialog()
        objEditAccountInformation.Dispose()
    End Sub

    ''' <summary>
    ''' When the dialog asks for a refresh, this reapplies header layout and visibility, rebinds the
    ''' viewer and recounts the pages. After a successful selection TAB_NAME already holds the
    ''' selected item's text, so the report name is replaced with itself.
    ''' </summary>
    Private Sub CallEditAccountInformation(ByVal refresh As Boolean)
        If (refresh) Then
            SetMasterReportDataFieldsOnCustomize()
            CrystalReportViewer1.ReportSource = masterReport
            ReplaceReportName(Me.CrystalReportViewer1, TAB_NAME, LBoxParam.SelectedItem)
            ' Controls(0) is taken as the viewer's PageView, as in the selection handler.
            Dim pageview As CrystalDecisions.Windows.Forms.PageView = CrystalReportViewer1.Controls(0)
            totalpages = pageview.GetLastPageNumber()
On_Resume:
            On Error Resume Next
            Exit Sub
            Resume On_Resume
        End If
    End Sub

#End Region

#Region " Resets Global Variables upon Closing "

    ''' <summary>
    ''' Global state is reset as soon as closing starts.
    ''' </summary>
    Private Sub OnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ResetGlobalVariables()
    End Sub

#End Region

#Region " SetMasterReportDataFieldsOnCustomize "

    ''' <summary>
    ''' Applies the customization globals to Section2. Box1, Field1 and every text object are moved
    ''' by gHeaderHeight, and each account field is shown or hidden with its label by its g flag.
    ''' Moves add to the current positions on the shared masterReport, so each call shifts the
    ''' objects again from where the previous call left them.
    ''' </summary>
    Private Sub SetMasterReportDataFieldsOnCustomize()

        Dim ilLoop As Integer
        Dim MrtText As CrystalDecisions.CrystalReports.Engine.TextObject

        'Declaring Field object Textlabel on pwc
        Dim Textlabel As CrystalDecisions.CrystalReports.Engine.TextObject

        Dim BoxOb As CrystalDecisions.CrystalReports.Engine.BoxObject = masterReport.Section2.ReportObjects("Box1")
        BoxOb.Top = BoxOb.Top + gHeaderHeight
        BoxOb.Bottom = BoxOb.Bottom + gHeaderHeight
        ' The frame box is shown when any account-information flag is on and hidden when all are
        ' off.
        If (gAccountName Or gAccountNumber Or gAddress Or gPanelType Or gContact Or gAddress Or gVoicePhone Or gDataPhone) Then
            BoxOb.ObjectFormat.EnableSuppress = False
        Else
            BoxOb.ObjectFormat.EnableSuppress = True
        End If
        '7-30-03
        Dim Field As CrystalDecisions.CrystalReports.Engine.BlobFieldObject = masterReport.Section2.ReportObjects("Field1")
        Field.Top = masterReport.Section2.ReportObjects("Field1").Top + gHeaderHeight
        ' Field1, a blob field object, is shown or hidden with gDisplayLogo.
        If (gDisplayLogo) Then
            Field.ObjectFormat.EnableSuppress = False
        Else
            Field.ObjectFormat.EnableSuppress = True
        End If
        '7-30-03
        Dim AccountNumField As CrystalDecisions.CrystalReports.Engine.FieldObject

        For ilLoop = 0 To masterReport.Section2.ReportObjects.Count - 1
            If TypeOf masterReport.Section2.ReportObjects.Item(ilLoop) Is CrystalDecisions.CrystalReports.Engine.TextObject Then
                MrtText = masterReport.Section2.ReportObjects.Item(ilLoop)
                ' Every text object moves, including labels and titles not matched below.
                MrtText.Top = MrtText.Top + gHeaderHeight
                Select Case MrtText.Name.ToUpper()
                    Case MasterReportDataFields.TextAccountNumber.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelAccountNumber")
                        If (gAccountNumber) Then
                            MrtText.ObjectFormat.EnableSuppress = False      ' Dynamic text for account number
                            Textlabel.ObjectFormat.EnableSuppress = False      ' Label for dynamic text
                            MrtText.Text = gAcctInfo.AccountNumber
                        Else
                            ' Delete both the text
                            Textlabel.ObjectFormat.EnableSuppress = True
                            MrtText.ObjectFormat.EnableSuppress = True
                        End If
                    Case MasterReportDataFields.TextAccountName.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelAccountName")
                        If (gAccountName) Then
                            MrtText.ObjectFormat.EnableSuppress = False      ' Dynamic text for account name
                            Textlabel.ObjectFormat.EnableSuppress = False      ' Label for dynamic text
                            MrtText.Text = gAcctInfo.AccountName
                        Else
                            ' Delete both the text
                            Textlabel.ObjectFormat.EnableSuppress = True
                            MrtText.ObjectFormat.EnableSuppress = True
                        End If
                    Case MasterReportDataFields.TextPanelType.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelPanelType")
                        If (gPanelType) Then
                            MrtText.ObjectFormat.EnableSuppress = False      ' Dynamic text for panel type
                            Textlabel.ObjectFormat.EnableSuppress = False      ' Label for dynamic text
                            MrtText.Text = gAcctInfo.PanelTypeName
                        Else
                            ' Delete both the text
                            Textlabel.ObjectFormat.EnableSuppress = True
                            MrtText.ObjectFormat.EnableSuppress = True
                        End If
                    Case MasterReportDataFields.TextContact.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelContact")
                        If (gContact) Then
                            MrtText.ObjectFormat.EnableSuppress = False      ' Dynamic text for contact
                            Textlabel.ObjectFormat.EnableSuppress = False      ' Label for dynamic text
                            MrtText.Text = gAcctInfo.Contact
                        Else
                            ' Delete both the text
                            Textlabel.ObjectFormat.EnableSuppress = True
                            MrtText.ObjectFormat.EnableSuppress = True
                        End If
                    ' Address is matched by its label's name, and the value shown is the Name1
                    ' field object rather than a text object. The loop moves only text objects, so
                    ' Name1 is moved here and shown or hidden together with the label.
                    Case MasterReportDataFields.TextLabelAddress.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelAddress")
                        AccountNumField = masterReport.Section2.ReportObjects("Name1")
                        AccountNumField.Top = AccountNumField.Top + gHeaderHeight
                        If (gAddress) Then
                            Textlabel.ObjectFormat.EnableSuppress = False
                            AccountNumField.ObjectFormat.EnableSuppress = False
                        Else
                            ' Delete both the text
                            Textlabel.ObjectFormat.EnableSuppress = True
                            AccountNumField.ObjectFormat.EnableSuppress = True
                        End If
                    Case MasterReportDataFields.TextVoicePhone.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelVoicePhone")
                        If (gVoicePhone) Then
                            MrtText.ObjectFormat.EnableSuppress = False      ' Dynamic text for voice phone
                            Textlabel.ObjectFormat.EnableSuppress = False      ' Label for dynamic text
                            MrtText.Text = gAcctInfo.VoicePhone
                        Else
                            ' Delete both the text
                            MrtText.ObjectFormat.EnableSuppress = True
                            Textlabel.ObjectFormat.EnableSuppress = True
                        End If
                    Case MasterReportDataFields.TextDataPhone.ToString.ToUpper()
                        Textlabel = masterReport.Section2.ReportObjects("TextLabelDataPhone")
                        If (gDataPhone) Then
                            MrtText.ObjectFormat.EnableSuppress = False      ' Dynamic text for data phone
                            Textlabel.ObjectFormat.EnableSuppress = False      ' Label for dynamic text
                            MrtText.Text = gAcctInfo.DataPhone
                        Else
                            ' Delete both the text
                            MrtText.ObjectFormat.EnableSuppress = True
                            Textlabel.ObjectFormat.EnableSuppress = True
                        End If
                    ' Title and custom texts are always refreshed and never suppressed here.
                    Case MasterReportDataFields.TextTitle.ToString.ToUpper()
                        MrtText.Text = gAcctInfo.Title
                    Case MasterReportDataFields.CustomText1.ToString.ToUpper()
                        MrtText.Text = gAcctInfo.CustomText1
                    Case MasterReportDataFields.CustomText2.ToString.ToUpper()
                        MrtText.Text = gAcctInfo.CustomText2
                    Case MasterReportDataFields.CustomText3.ToString.ToUpper()
                        MrtText.Text = gAcctInfo.CustomText3
                    Case Else

                End Select
            End If
        Next

        ' Only a negative offset changes the header height here, and it shrinks it. Example:
        ' gHeaderHeight -200 with a height of 1500 gives 1300. The footer height always has
        ' gFooterHeight added.
        If gHeaderHeight < 0 Then
            masterReport.Section2.Height = gHeaderHeight + masterReport.Section2.Height
        End If
        masterReport.Section5.Height = masterReport.Section5.Height + gFooterHeight
    End Sub

#End Region

#Region " EditAccountInformation Default Code "

    ''' <summary>
    ''' Runs only while gLoadFirstTime is False. It captures the report's original header, footer,
    ''' detail and page sizes into globals, and copies the header and footer heights into both the
    ''' default and the previous-value globals.
    ''' </summary>
    Private Sub EditAccountInformationDefault()
        'Populate the edit account information object with the values of current master report
        If gLoadFirstTime = False Then
            EnableAccountInfoDetails()

            If Not masterReport Is Nothing Then
                gHeaderHeight = masterReport.Section2.Height
                gFooterHeight = masterReport.Section5.Height
                gDetailSection = masterReport.D_11Col_Fullpage.Height
                gTopMargin = masterReport.PrintOptions.PageMargins.topMargin
                gBottomMargin = masterReport.PrintOptions.PageMargins.bottomMargin
                gPageHeight = masterReport.PrintOptions.PageContentHeight
            End If
            gDefaultHeaderHeight = gHeaderHeight
            gDefaultFooterHeight = gFooterHeight
            gHeaderPrevVal = gHeaderHeight
            gFooterPrevVal = gFooterHeight
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shows the report for the selected list entry. It hides all sections except header and
    ''' footer, asks DisplayReport for rows, and picks the detail section and subreport from the
    ''' first row's Designer value. Then it refreshes the header texts, title, page count and status
    ''' bar, and logs the view through goClientCallback.
    ''' </summary>
    Private Sub LBoxParam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBoxParam.SelectedIndexChanged
        Try
            ' gbSecPasscode marks that the appended passcode entry is selected, matched by its
            ' display text.
            gbSecPasscode = False
            If LBoxParam.SelectedItem = gsSecPasscode Then gbSecPasscode = True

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

            ' With no rows, nothing below runs: the viewer is not rebound, and the title, page
            ' count and log stay as they were.
            If PanelReportsTable.Rows.Count > 0 Then
                ' The Designer value is compared in upper case, and several codes share a layout.
                ' Both 2-column codes use DetailSection5, 10COL uses the 11-column subreport,
                ' 6COL_HALFPAGE and ACRFUNCTIONLIST use the 9-column one, and ACRHOLIDAYINDEXES
                ' uses the 5-column one. A code not listed leaves only the header and footer
                ' visible.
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

                ' Header texts are set after the subreport is bound and before the viewer is given
                ' the report.
                SetMasterReportDataFields()
                CrystalReportViewer1.ReportSource = masterReport
                ' The designer leaves the viewer hidden until a report is shown.
                CrystalReportViewer1.Visible = True
                'BEFORE SETTING THE NEW TITLE NAME OF THE TAB AS A TITLE MEMBER OF THE REPORT SUPPLY ITS PREVIOUS 
                'NAME OF THE TAB AND FINALLY ASSIGN THAT TITLE VALUE TO THE NEW TAB NAME
                ReplaceReportName(CrystalReportViewer1, TAB_NAME, LBoxParam.SelectedItem)
                TAB_NAME = LBoxParam.SelectedItem.ToString()

                ' Relies on the viewer's internal child order: Controls(0) must be the PageView
                ' and Controls(5) the StatusBar, as in the other report windows. If the viewer
                ' arranges its controls differently, these implicit casts throw, and the Catch
                ' below handles it.
                Dim PagView As CrystalDecisions.Windows.Forms.PageView = CrystalReportViewer1.Controls(0)
                ' The last page number found here becomes totalpages, the bound used by CallGOTO,
                ' and is also shown in status bar panel 1.
                Dim geta As Integer = PagView.GetLastPageNumber
                totalpages = geta
                Dim statuspanel As System.Windows.Forms.StatusBar = CrystalReportViewer1.Controls(5)
                Dim statbarpanelcollec As System.Windows.Forms.StatusBar.StatusBarPanelCollection
                Dim statbarpanel As System.Windows.Forms.StatusBarPanel
                statbarpanelcollec = statuspanel.Panels
                statbarpanel = statbarpanelcollec.Item(1)
                statbarpanel.Text = ReportText(586) & geta.ToString

                'Event Logging
                Dim logHashStr As String = "'" + gAcctInfo.AccountName + " - " + TAB_NAME + "' " + ReportText(1004)
                ' Each successful display is logged with a text made of the account name, the
                ' report title and a localized suffix.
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
            ' Every failure in this handler, including a nonzero logging result, ends here and is
            ' shown, as a failed load is.
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the report to the printer through the viewer, then logs the print with the account
    ''' name and gAcctInfo.Title; any failure is shown in a message box.
    ''' </summary>
    Private Sub PrintReport()
        Try
            CrystalReportViewer1.PrintReport()

            'Event Logging
            Dim logHashStr As String = "'" + gAcctInfo.AccountName + " - " + gAcctInfo.Title + "' " + ReportText(1001) + " Printer"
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

End Class
