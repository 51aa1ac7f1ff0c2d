' Shows a checklist of reports and prints or exports each checked one. For every checked entry,
' DisplayReport fills PanelReportsTable, and BuildMainReport then lays that table into the single
' masterReport shared by all runs. That report's logo data source is set once at load. Exports go
' through modExportPrint, and prints go straight to the printer. Checked list positions map
' one-based onto gcolMasterReports, and failures come back as nonzero error numbers that the
' button handlers raise again and report through gErrObj.
Option Strict Off
Option Explicit On 

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class ReportsListDialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reused for every report: it is cleared before each DisplayReport fill and bound as the
    ''' subreport data source by BuildMainReport.
    ''' </summary>
    Private PanelReportsTable As Reportset.ReportSetDataTable
    Private PanelReportsRow As DataSetListReport.ForListReportRow
    ''' <summary>
    ''' One instance serves every print and export for the dialog's lifetime, so BuildMainReport
    ''' resets its section visibility on each build.
    ''' </summary>
    Dim masterReport As Master = New Master
    ''' <summary>
    ''' Starts as PDF, then takes the format chosen in the save dialog, which is reused for later
    ''' reports under apply-to-all.
    ''' </summary>
    Private eCurrentFormat As ExportFormats = ExportFormats.efPDF
    Private filepath As String
    ''' <summary>
    ''' Holds at most one row, added at load only when the logo file exists, and is the master
    ''' report's own data source.
    ''' </summary>
    Dim LogoTable As LogoDataset.LogoTableDataTable = New LogoDataset.LogoTableDataTable
    Private LogoRow As LogoDataset.LogoTableRow


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        PanelReportsTable = New Reportset.ReportSetDataTable
        Me.Text = ReportText(557)
        Me.BtnSelectAll.Text = ReportText(552)
        Me.BtnPrint.Text = ReportText(554)
        Me.BtnClear.Text = ReportText(553)
        Me.BtnSaveAs.Text = ReportText(556)
        Me.BtnClose.Text = ReportText(555)
    End Sub

    Private Sub BtnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectAll.Click
        Dim iCT As Integer
        For iCT = 0 To ChkListBoxCollection.Items.Count - 1
            ChkListBoxCollection.SetItemChecked(iCT, True)
        Next
    End Sub

    ''' <summary>
    ''' Load also calls this, so the dialog opens with nothing checked.
    ''' </summary>
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        Dim iCT As Integer
        For iCT = 0 To ChkListBoxCollection.Items.Count - 1
            ChkListBoxCollection.SetItemChecked(iCT, False)
        Next
    End Sub


    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
        Me.Dispose(True)
    End Sub

    Private Sub BtnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaveAs.Click
        On Error GoTo ErrSectionHandler

        Dim lResult As Long


        ' ExportReports() has already shown and logged its own error; a nonzero result is raised
        ' again here as a Save As failure.
        lResult = ExportReports()
        If lResult <> 0 Then
            Err.Raise(vbObjectError + 6203)
        End If

        ' Leaves before the handler label so the success path does not fall into the error
        ' reporting.
        On Error Resume Next
        Exit Sub

ErrSectionHandler:
        With gErrObj
            .Add(Err.Number.ToString, , , , Today, TimeOfDay, , "mcMODULE_NAME", "SaveAs()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
        End With
    End Sub
    Private Function ExportReports() As Long
        On Error GoTo ErrorHandler

        Dim lResult As Long
        Dim iCTReports As Integer
        Dim bCancelToAll As Boolean
        Dim iCTSelected As Integer
        Dim currentReport As Integer
        Dim frm As frmFile
        Dim fileTitle As String
        Dim fileExt As String
        Dim bSaveToAll As Boolean

        ExportReports = 0
        bCancelToAll = False
        bSaveToAll = False
        ' Taken once before the loop and used as the total in the progress text.
        iCTSelected = ChkListBoxCollection.CheckedItems.Count

        ' Controls are locked while dialogs and exports run. ExitHandler re-enables them on every
        ' path, including when nothing is checked.
        If iCTSelected > 0 Then
            BtnSelectAll.Enabled = False
            BtnClear.Enabled = False
            BtnPrint.Enabled = False
            BtnSaveAs.Enabled = False
            BtnClose.Enabled = False
            ChkListBoxCollection.Enabled = False

            ' Counts only processed entries, so progress runs over checked items. For example,
            ' with items 0, 3 and 5 checked it reads 1, 2, 3 of 3.
            currentReport = 1
            For iCTReports = 0 To ChkListBoxCollection.Items.Count - 1
                If ChkListBoxCollection.GetItemChecked(iCTReports) = True Then
                    ' After a cancel with apply-to-all, the remaining checked entries are passed
                    ' over with no export and no counter step.
                    If Not bCancelToAll Then

                        StatusBar.Text = ReportText(2271) & " " & CStr(currentReport) & " " & ReportText(989) & " " & CStr(iCTSelected) & " - " & _
                                            ChkListBoxCollection.Items.Item(iCTReports)
                        Me.Refresh()
                        'grab and empty the dataset
                        PanelReportsTable.Clear()
                        gbSecPasscode = False
                        ' Reset for every entry and set only when the entry text equals
                        ' gsSecPasscode, so it never carries over from an earlier entry.
                        If ChkListBoxCollection.Items(iCTReports) = gsSecPasscode Then
                            gbSecPasscode = True
                        End If
                        ' The collection is one-based: list index 0 reads item 1.
                        lResult = DisplayReport(gcolMasterReports.Item(iCTReports + 1), PanelReportsTable)
                        If lResult <> 0 Then
                            Err.Raise(vbObjectError + 6303)
                        End If
                        ' Apply-to-all path: no dialog is shown. The format, extension and frm
                        ' from the last dialog are reused, and the name is rebuilt from account
                        ' name and title through ValidateFilename.
                        If bSaveToAll Then
                            fileTitle = ValidateFilename(gAcctInfo.AccountName & " - " & gAcctInfo.Title)
                            lResult = ExportReports(eCurrentFormat, fileTitle, fileExt, frm, gAcctInfo.Title)
                            If lResult <> 0 Then
                                Err.Raise(vbObjectError + 6304)
                            End If
                        Else
                            frm = New frmFile
                            With frm
                                .FileDir = gExportReportDir
                                .FileDrive = gExportReportDrive
                                .FileFormat = eCurrentFormat
                                .FileName = gAcctInfo.AccountName & " - " & gAcctInfo.Title
                            End With
                            ' The loop waits here until the modal save dialog closes.
                            frm.ShowDialog()

                            ' Read before the cancel check, so cancelling with apply-to-all set
                            ' stops all later entries.
                            bSaveToAll = frm.ApplyToAll
                            If frm.ModalResult <> Windows.Forms.DialogResult.Cancel Then
                                ' user did not cancel

                                'Save these values for next time
                                gExportReportDir = frm.FileDir
                                gExportReportDrive = frm.FileDrive
                                fileTitle = frm.FilePrefix
                                fileExt = frm.FileExtension
                                eCurrentFormat = frm.FileFormat
                                ' On this path the name is the one entered in the dialog, not the
                                ' rebuilt one.
                                lResult = ExportReports(eCurrentFormat, frm.FileName, fileExt, frm, gAcctInfo.Title)
                                If lResult <> 0 Then
                                    Err.Raise(vbObjectError + 6304)
                                End If
                            Else
                                ' user cancelled
                                If bSaveToAll Then
                                    bCancelToAll = True
                                End If
                            End If
                        End If
                        currentReport = currentReport + 1
                    End If
                End If
            Next iCTReports
        End If

' Reached on success and, through Resume, after an error; resume-next keeps this cleanup from
' raising again.
ExitHandler:
        On Error Resume Next

        frm = Nothing

        StatusBar.Text = ReportText(988)
        BtnSelectAll.Enabled = True
        BtnClear.Enabled = True
        BtnPrint.Enabled = True
        BtnSaveAs.Enabled = True
        BtnClose.Enabled = True
        ChkListBoxCollection.Enabled = True

        Exit Function

ErrorHandler:
        ' The function result becomes the error number, which the caller tests for nonzero.
        ExportReports = Err.Number
        With gErrObj
            .Add(Err.Number.ToString, , , , Today, TimeOfDay, , "mcMODULE_NAME", "ExportReports()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
        End With
        ' Routes through ExitHandler so the status bar and controls are restored after a failure.
        Resume ExitHandler
    End Function
    ''' <summary>
    ''' Rebuilds masterReport for the current contents of PanelReportsTable. Exceptions are
    ''' rethrown, so they reach the On Error handler of whichever routine called the export or
    ''' print.
    ''' </summary>
    Private Function BuildMainReport() As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ICR As Integer
        Dim bError As Integer = 0
        Dim textReportObj As TextObject
        Try
            With masterReport
                ' Hides sections first because masterReport is shared; otherwise an earlier
                ' report's detail section would stay visible. The flag is set inside the loop over
                ' a section's objects, so a section with no objects keeps its previous setting.
                For i = 0 To .ReportDefinition.Sections.Count - 1
                    For j = 0 To .ReportDefinition.Sections(i).ReportObjects.Count - 1
                        .ReportDefinition.Sections(i).SectionFormat.EnableSuppress() = True
                    Next
                Next
                ' Section2 and Section5 are shown for every report; Section2 holds the account
                ' text objects filled below.
                masterReport.Section2.SectionFormat.EnableSuppress() = False
                masterReport.Section5.SectionFormat.EnableSuppress() = False

                ' With an empty table, no detail section or subreport is chosen, and only the two
                ' sections above show.
                If PanelReportsTable.Rows.Count > 0 Then
                    ' The first row's Designer value picks the layout, compared upper-cased. A
                    ' value matching no case leaves every detail section hidden.
                    Select Case PanelReportsTable.Rows(0).Item("Designer").ToUpper().ToString()
                        ' Both two-column layouts use DetailSection5 and the same subreport.
                        Case "2COL_FULLPAGE"
                            masterReport.DetailSection5.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("ReportMasterTemplate.rpt").SetDataSource(PanelReportsTable)
                        Case "2COL_HALFPAGE"
                            masterReport.DetailSection5.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("ReportMasterTemplate.rpt").SetDataSource(PanelReportsTable)
                        Case "10COL_FULLPAGE"
                            masterReport.D_11Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("11Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                        Case "12COL_FULLPAGE"
                            masterReport.D_12Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("12Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                        Case "14COL_FULLPAGE"
                            masterReport.D_14Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("14Col_Fullpage.rpt").SetDataSource(PanelReportsTable)
                        Case "3COL_FULLPAGE"
                            masterReport.D_3Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("3Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                        ' Uses the same section and subreport as 9COL_FULLPAGE.
                        Case "6COL_HALFPAGE"
                            masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("9Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                        Case "7COL_FULLPAGE"
                            masterReport.D_7Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("7Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                        Case "9COL_FULLPAGE"
                            masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("9Col_FullPage.rpt").SetDataSource(PanelReportsTable)
                        Case "5COL_FULLPAGE"
                            masterReport.D_5Col_Fullpage.SectionFormat.EnableSuppress() = False
                            .OpenSubreport("FiveColumnReport.rpt").SetDataSource(PanelReportsTable)
                    End Select
                End If

                ' Called after the subreport is bound and before the refresh.
                SetMasterReportFields(masterReport)

                .Refresh()

                ' Only text objects in Section2 are matched by upper-cased name. Other objects and
                ' unmatched names keep their design-time text.
                For ICR = 0 To masterReport.Section2.ReportObjects.Count - 1
                    If TypeOf (masterReport.Section2.ReportObjects(ICR)) Is TextObject Then
                        textReportObj = CType(masterReport.Section2.ReportObjects(ICR), TextObject)

                        Select Case textReportObj.Name.ToUpper()
                            Case "TEXTACCOUNTNUMBER"
                                textReportObj.Text = gAcctInfo.AccountNumber
                            Case "TEXTACCOUNTNAME"
                                textReportObj.Text = gAcctInfo.AccountName
                            Case "TEXTPANELTYPE"
                                textReportObj.Text = gAcctInfo.PanelTypeName
                            Case "TEXTCONTACT"
                                textReportObj.Text = gAcctInfo.Contact
                            Case "TEXTADDRESS"
                                textReportObj.Text = gAcctInfo.Address
                            Case "TEXTVOICEPHONE"
                                textReportObj.Text = gAcctInfo.VoicePhone
                            Case "TEXTDATAPHONE"
                                textReportObj.Text = gAcctInfo.DataPhone
                            Case "TEXTTITLE"
                                textReportObj.Text = gAcctInfo.Title
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            bError = -1
            ' Rethrows the original exception, so the caller's error handling sees it unchanged.
            Throw
        End Try

        BuildMainReport = (BuildMainReport = bError)
    End Function

    Private Sub BtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        On Error GoTo ErrSectionHandler
        Dim lResult As Long

        ' PrintReports has already shown and logged any error; a nonzero result is raised again as
        ' a print failure.
        lResult = PrintReports()
        If lResult <> 0 Then
            Err.Raise(vbObjectError + 6201)
        End If

        On Error Resume Next
        Exit Sub

ErrSectionHandler:
        With gErrObj
            .Add(Err.Number.ToString, , , , Today, TimeOfDay, , "mcMODULE_NAME", "REPORT_PRINT", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
        End With
    End Sub

    Private Sub ReportsListDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Falls back to an empty path when the value is absent, and File.Exists is false for that,
        ' so no logo row is added.
        filepath = ReadFromRegistry("RPS", "Setup", "LogoPath", "")
        ' Only an existing logo file is read, as in the other report windows.
        If System.IO.File.Exists(filepath) Then
        Dim logo As New System.IO.FileStream(filepath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim br As New System.IO.BinaryReader(logo)

        ' The single row pairs the account address with the raw bytes of the logo file.
        LogoRow = LogoTable.NewLogoTableRow
        LogoRow.Item("Name") = gAcctInfo.Address
        ' Reads the whole file in one call, sized by the stream length.
        LogoRow.Item("Image") = br.ReadBytes(br.BaseStream.Length)
        LogoTable.AddLogoTableRow(LogoRow)

        logo.Close()
        br.Close()
        End If
        ' Set even when LogoTable is empty, so masterReport always has a data source before any
        ' build.
        Me.masterReport.SetDataSource(LogoTable)
        BtnClear_Click(Me, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Builds the checked report into the master report and exports it (modExportPrint).
    ''' </summary>
    Private Function ExportReports(ByVal eCurrentFormat As ExportFormats, ByVal sFileName As String, ByVal sFileExtension As String, _
                                   ByVal frmSaveFile As frmFile, ByVal sMasterReportName As String) As Long
        ' BuildMainReport throws instead of returning a failure, so a build error skips the export
        ' and lands in the handler of ExportReports().
        BuildMainReport()
        Return modExportPrint.ExportReports(masterReport, eCurrentFormat, sFileName, sFileExtension, frmSaveFile, sMasterReportName)
    End Function

    ''' <summary>
    ''' Prints every checked report in list order, each built as for Save As, with progress in the
    ''' status bar, and tells the host of each; 0, or the error number after it has been shown and logged.
    ''' </summary>
    Private Function PrintReports() As Long
        On Error GoTo ErrorHandler
        Dim iCTReports As Integer
        ' Same progress numbering as export: only checked entries advance it.
        Dim currentReport As Integer = 1
        For iCTReports = 0 To ChkListBoxCollection.Items.Count - 1
            If ChkListBoxCollection.GetItemChecked(iCTReports) Then
                StatusBar.Text = ReportText(987) & " " & CStr(currentReport) & " " & ReportText(989) & " " & _
                                 CStr(ChkListBoxCollection.CheckedItems.Count) & " - " & ChkListBoxCollection.Items.Item(iCTReports)
                Me.Refresh()
                PanelReportsTable.Clear()
                ' Same passcode rule as export, written as one boolean assignment.
                gbSecPasscode = (ChkListBoxCollection.Items(iCTReports) = gsSecPasscode)
                If DisplayReport(gcolMasterReports.Item(iCTReports + 1), PanelReportsTable) <> 0 Then Err.Raise(vbObjectError + 6303)
                BuildMainReport()
                ' One copy, not collated. Start and end page 0 print every page.
                masterReport.PrintToPrinter(1, False, 0, 0)
                ' Reports each print to the host with account name and title. A nonzero reply
                ' raises an error and stops the remaining prints.
                If goClientCallback.CallBack(34S, String.Empty, "'" & gAcctInfo.AccountName & " - " & gAcctInfo.Title & "' " & ReportText(1001) & " Printer", _
                                             gAcctInfo.PanelGUID, gAcctInfo.PanelTypeName, gAcctInfo.AccountName) <> 0 Then Err.Raise(vbObjectError + 6703)
                currentReport = currentReport + 1
            End If
        Next iCTReports
ExitHandler:
        ' Only the status text is restored, since printing does not lock the controls.
        StatusBar.Text = ReportText(988)
        Exit Function
ErrorHandler:
        ' Returns the error number to BtnPrint_Click, which raises it again.
        PrintReports = Err.Number
        With gErrObj
            .Add(Err.Number.ToString, , , , Today, TimeOfDay, , "mcMODULE_NAME", "PrintReports()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
        End With
        Resume ExitHandler
    End Function

End Class
