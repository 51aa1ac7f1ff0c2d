' Lets the user pick reports from a checked list and turns a Crystal Reports master report into an
' exported document. On load, the logo file named in the registry is read into a one-row table and
' bound to the master report, and every list item is unchecked. ExportReports first calls
' BuildMainReport. BuildMainReport suppresses the master's sections, shows the header and the
' single detail section that matches the Designer style in PanelReportsTable's first row, binds
' that table to the matching subreport and fills the header text from gAcctInfo. The file is then
' written in the chosen format and the result is reported through goClientCallback.
Imports NET_RPSReport
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports NET_ValmemexReport.Reportset

Namespace Global.NET_VALMEMEXReport
Public Class ReportsListDialog
    '-- Local Datatables for selected reports
    ' Objects for Generating ExportStream
    Private PanelReportsTable As New ReportSetDataTable
    Private PanelReportsRow As DataSetListReport.ForListReportRow

    ' Profile by Grades
    Private masterReport As New Master
    ''' <summary>
    ''' Not read by the code here: ExportReports takes a parameter of the same name, which hides
    ''' this field inside that method.
    ''' </summary>
    Private eCurrentFormat As ExportFormats = ExportFormats.efPDF
    Private filepath As String
    ''' <summary>
    ''' Load fills this table with one row holding the logo bytes, named after the account address,
    ''' and uses it as the master report's own data source.
    ''' </summary>
    Private LogoTable As New LogoDataset.LogoTableDataTable
    Private LogoRow As LogoDataset.LogoTableRow

    Public Sub New()
        MyBase.New()

        'This initializes ReportsListDialog() and all its controls to the default 
        InitializeComponent()
        'State (as it was configured via the Windows form editor).

        Text = ReportText(557)
        BtnSelectAll.Text = ReportText(552)
        BtnPrint.Text = ReportText(554)
        BtnClear.Text = ReportText(553)
        BtnSaveAs.Text = ReportText(556)
        BtnClose.Text = ReportText(555)

        ' Print and Save As are wired here with AddHandler, while the other buttons use Handles
        ' clauses; also adding a Handles clause to these two handlers would run them twice per
        ' click.
        AddHandler BtnPrint.Click, AddressOf BtnPrint_Click
        AddHandler BtnSaveAs.Click, AddressOf BtnSaveAs_Click
    End Sub

    Private Sub BtnSelectAll_Click( _
                                    ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                Handles BtnSelectAll.Click
        Dim iCount As Integer
        ' Checks every item by index; an empty list makes the loop run zero times.
        For iCount = 0 To ChkListBoxCollection.Items.Count - 1
            ChkListBoxCollection.SetItemChecked(iCount, True)
        Next
    End Sub

    Private Sub BtnClear_Click( _
                            ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
            Handles BtnClear.Click
        Dim iCount As Integer
        For iCount = 0 To ChkListBoxCollection.Items.Count - 1
            ChkListBoxCollection.SetItemChecked(iCount, False)
        Next
    End Sub

    Private Sub BtnClose_Click( _
                             ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
            Handles BtnClose.Click
        ' Dispose follows Close, so this instance must not be shown again afterwards.
        Me.Close()
        Me.Dispose(True)
    End Sub

    ' -----------------------------------------------------------------------------
    ' -- sub :ExportReports
    ' Purpose : Export the Reports
    ' -----------------------------------------------------------------------------
    Private Function ExportReports(ByVal eCurrentFormat As ExportFormats, _
                   ByVal sFileName As String, _
                   ByVal sFileExtension As String, _
                   ByVal frmSaveFile As frmFile, _
                   ByVal sMasterReportName As String)
        ' The master report must be built before the last page number is read below, because the
        ' page count depends on which sections are suppressed and which subreports are bound.
        BuildMainReport()

        Dim oDestinationOptions As DiskFileDestinationOptions
        Dim oExportOptions As ExportOptions
        Dim oPDFFormatOptions As New PdfRtfWordFormatOptions
        Dim oHTMLFormatOptions As New HTMLFormatOptions
        ' The range from page 1 to the engine's last page is shared by the PDF, RTF and Word
        ' branches, so those exports cover every page; HTML and Excel do not use these options.
        oPDFFormatOptions.FirstPageNumber = 1
        oPDFFormatOptions.LastPageNumber = _
                        masterReport.FormatEngine.GetLastPageNumber(New ReportPageRequestContext)
        oPDFFormatOptions.UsePageRange = True
        oExportOptions = masterReport.ExportOptions
        oDestinationOptions = New DiskFileDestinationOptions()

        ' Only the last four characters are compared, so "report.pdf" with ".pdf" is kept and
        ' "report" becomes "report.pdf". A name shorter than four characters gets the extension
        ' added.
        If sFileName.Length >= 4 AndAlso sFileName.Substring(sFileName.Length - 4, 4) = sFileExtension Then
            ' The file goes into the folder given by the save form's lstFileName path, joined with
            ' a backslash.
            oDestinationOptions.DiskFileName = frmSaveFile.lstFileName.Path & "\" & sFileName
        Else
            oDestinationOptions.DiskFileName = frmSaveFile.lstFileName.Path & "\" & sFileName & sFileExtension
        End If
        oExportOptions.DestinationOptions = oDestinationOptions
        oExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
        Dim sDescription As String

        ' Each branch sets the format, exports, then builds the description from the account name
        ' and master report name in single quotes, followed by a format-specific ReportText
        ' phrase. A format outside these five exports nothing and leaves sDescription unset.
        Select Case eCurrentFormat
            Case ExportFormats.efPDF
                oExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                oExportOptions.FormatOptions = oPDFFormatOptions
                masterReport.Export(oExportOptions)
                sDescription = "'" & gAcctInfo.AccountName & " - " & sMasterReportName & _
                                    "' " & ReportText(1002)

            Case ExportFormats.efRTF
                oExportOptions.ExportFormatType = ExportFormatType.RichText
                oExportOptions.FormatOptions = oPDFFormatOptions
                masterReport.Export(oExportOptions)
                sDescription = "'" & gAcctInfo.AccountName & " - " & sMasterReportName & _
                                                "' " & ReportText(1003)

            Case ExportFormats.efHTML
                ' HTML bypasses oExportOptions, and ExportToDisk gets sFileName as typed, without
                ' the extension check applied above.
                Dim sHTMLFile As String = frmSaveFile.lstFileName.Path & "\" & sFileName
                masterReport.ExportToDisk(ExportFormatType.HTML40, sHTMLFile)
                sDescription = "'" & gAcctInfo.AccountName & " - " & sMasterReportName & _
                                    "' " & ReportText(1006)

            Case ExportFormats.efExcel
                oExportOptions.ExportFormatType = ExportFormatType.Excel
                ' Excel gets fresh ExcelFormatOptions, so the page range set above does not apply
                ' to it.
                oExportOptions.FormatOptions = New ExcelFormatOptions
                masterReport.Export(oExportOptions)
                sDescription = "'" & gAcctInfo.AccountName & " - " & sMasterReportName & _
                                    "' " & ReportText(1005)

            Case ExportFormats.efWord
                oExportOptions.ExportFormatType = ExportFormatType.WordForWindows
                oExportOptions.FormatOptions = oPDFFormatOptions
                masterReport.Export(oExportOptions)
                sDescription = "'" & gAcctInfo.AccountName & " - " & sMasterReportName & _
                                    "' " & ReportText(1007)
        End Select

        Dim retVal As Long
        ' The callback receives 34, an empty string, the description, and the panel GUID, panel
        ' type name and account name from gAcctInfo.
        retVal = goClientCallback.CallBack(34S, String.Empty, sDescription, _
                                            gAcctInfo.PanelGUID, gAcctInfo.PanelTypeName, _
                                            gAcctInfo.AccountName)
        ' Any non-zero return converts to True and raises error -2147214801; zero lets the method
        ' finish normally.
        If retVal Then Err.Raise(-2147214801)
    End Function

    Private Function BuildMainReport() As Integer
        Dim iCount As Integer
        Dim iReportCount As Integer = 0
        Dim iDetailReportCount As Integer

        ' Any failure while building is caught here, marked in the return value and raised again.
        Try

            ' The inner loop runs once per report object, so every section with at least one
            ' object ends up suppressed, while a section with no objects keeps its current
            ' setting.
            For iSectionCount As Integer = 0 To masterReport.ReportDefinition.Sections.Count - 1
                For iCount = 0 To masterReport.ReportDefinition.Sections( _
                        iSectionCount).ReportObjects.Count - 1
                    masterReport.ReportDefinition.Sections( _
                    iSectionCount).SectionFormat.EnableSuppress = True
                Next
            Next
            ' Only these two sections are switched back on before one detail section is chosen
            ' below; Section2 also holds the text objects filled after the refresh.
            masterReport.Section2.SectionFormat.EnableSuppress = False
            masterReport.Section5.SectionFormat.EnableSuppress = False
            If PanelReportsTable.Rows.Count > 0 Then
                ' The layout comes from the first row only and is upper-cased, so "3col_fullpage"
                ' matches "3COL_FULLPAGE". An empty table or an unmatched style leaves every
                ' detail section suppressed and no subreport bound.
                Dim sReportStyle As String = PanelReportsTable.Rows(0).Item("Designer").ToUpper.ToString

                ' Both two-column styles share DetailSection5 and the same subreport.
                If sReportStyle = "2COL_FULLPAGE" Then
                    masterReport.DetailSection5.SectionFormat.EnableSuppress = False
                    Dim oSubRep2Col As ReportDocument = masterReport.OpenSubreport("ReportMasterTemplate.rpt")
                    oSubRep2Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "2COL_HALFPAGE" Then
                    masterReport.DetailSection5.SectionFormat.EnableSuppress = False
                    Dim oSubRep2Col As ReportDocument = masterReport.OpenSubreport("ReportMasterTemplate.rpt")
                    oSubRep2Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "10COL_FULLPAGE" Then
                    masterReport.D_11Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep10Col As ReportDocument = masterReport.OpenSubreport("11Col_Fullpage.rpt")
                    oSubRep10Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "12COL_FULLPAGE" Then
                    masterReport.D_12Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep10Col As ReportDocument = masterReport.OpenSubreport("12Col_Fullpage.rpt")
                    oSubRep10Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "14COL_FULLPAGE" Then
                    masterReport.D_14Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep14Col As ReportDocument = masterReport.OpenSubreport("14Col_Fullpage.rpt")
                    oSubRep14Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "3COL_FULLPAGE" Then
                    masterReport.D_3Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep3Col As ReportDocument = masterReport.OpenSubreport("3Col_FullPage.rpt")
                    oSubRep3Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "6COL_HALFPAGE" Then
                    masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep9Col As ReportDocument = masterReport.OpenSubreport("9Col_FullPage.rpt")
                    oSubRep9Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "7COL_FULLPAGE" Then
                    masterReport.D_7Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep7Col As ReportDocument = masterReport.OpenSubreport("7Col_FullPage.rpt")
                    oSubRep7Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "9COL_FULLPAGE" Then
                    masterReport.D_9Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep9Col As ReportDocument = masterReport.OpenSubreport("9Col_FullPage.rpt")
                    oSubRep9Col.SetDataSource(PanelReportsTable)
                ElseIf sReportStyle = "5COL_FULLPAGE" Then
                    masterReport.D_5Col_Fullpage.SectionFormat.EnableSuppress = False
                    Dim oSubRep5Col As ReportDocument = masterReport.OpenSubreport("FiveColumnReport.rpt")
                    oSubRep5Col.SetDataSource(PanelReportsTable)
                End If
            End If
            ' Fields are set and the report refreshed first, so the text assignments below are
            ' applied after the refresh.
            SetMasterReportFields(masterReport)
            masterReport.Refresh()

            ' Fills Section2 text objects by upper-cased name from gAcctInfo; text objects with
            ' other names and non-text objects are left unchanged.
            For iDetailReportCount = 0 To masterReport.Section2.ReportObjects.Count - 1
                If TypeOf masterReport.Section2.ReportObjects.Item(iDetailReportCount) _
                                        Is TextObject Then
                    Dim tObject As TextObject = masterReport.Section2.ReportObjects.Item( _
                                                    iDetailReportCount)
                    Select Case tObject.Name.ToUpper
                        Case "TEXTACCOUNTNUMBER"
                            tObject.Text = gAcctInfo.AccountNumber
                        Case "TEXTACCOUNTNAME"
                            tObject.Text = gAcctInfo.AccountName
                        Case "TEXTPANELTYPE"
                            tObject.Text = gAcctInfo.PanelTypeName
                        Case "TEXTCONTACT"
                            tObject.Text = gAcctInfo.Contact
                        Case "TEXTADDRESS"
                            tObject.Text = gAcctInfo.Address
                        Case "TEXTVOICEPHONE"
                            tObject.Text = gAcctInfo.VoicePhone
                        Case "TEXTDATAPHONE"
                            tObject.Text = gAcctInfo.DataPhone
                        Case "TEXTTITLE"
                            tObject.Text = gAcctInfo.Title
                    End Select
                End If
            Next
        Catch ex As Exception
            ' Setting -1 does not reach the return value, because Throw passes the exception to
            ' the caller before the final assignment runs.
            iReportCount = -1
            Throw
        End Try
        ' On success the return variable still holds 0 and iReportCount is 0, so the comparison is
        ' True, which becomes -1 as an Integer; ExportReports ignores this value.
        BuildMainReport = (BuildMainReport = iReportCount)
    End Function


    Private Sub ReportsListDialog_Load( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs) _
                Handles MyBase.Load

        Dim BinaryReader As BinaryReader
        Dim FileStream As FileStream
        ' The logo path comes from the registry setting read with VALMEMEX, Setup and LogoPath; if
        ' the file cannot be opened, the FileStream constructor throws and Load stops.
        filepath = ReadFromRegistry("VALMEMEX", "Setup", "LogoPath", "")
        FileStream = New FileStream(filepath, FileMode.Open, FileAccess.Read)
        BinaryReader = New System.IO.BinaryReader(FileStream)

        LogoRow = LogoTable.NewLogoTableRow
        LogoRow.Item("Name") = gAcctInfo.Address
        ' The whole file is read in one call, sized from the stream length, into the Image column.
        LogoRow.Item("Image") = BinaryReader.ReadBytes(BinaryReader.BaseStream.Length)
        LogoTable.AddLogoTableRow(LogoRow)
        FileStream.Close()
        BinaryReader.Close()
        ' Binds the logo table to the master report itself; the subreports get PanelReportsTable
        ' later, in BuildMainReport.
        masterReport.SetDataSource(LogoTable)

        ' Calls the Clear handler directly so the dialog always opens with nothing checked.
        BtnClear_Click(Me, New System.EventArgs)

    End Sub
End Class
End Namespace
