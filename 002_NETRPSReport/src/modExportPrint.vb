Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

''' <summary>
''' Save As of the report windows that keep no export routine of their own (Viewer,
''' NotesReportsForm, CompareReportCode), and the export of one report to a file that it and the
''' multiple reports dialog share. Each returns 0, or the error number.
''' </summary>
Module modExportPrint
    ''' <summary>
    ''' Exports the report shown in the report window on top (the one whose Save As called this)
    ''' to the folder, name and format chosen in frmFile; 0 also when the user cancels.
    ''' </summary>
    Function ExportReports() As Long
        On Error GoTo ErrorHandler
        Dim oReport As ReportDocument = ShownReport(Application.OpenForms(Application.OpenForms.Count - 1))
        Dim frm As New frmFile
        With frm
            .FileDir = gExportReportDir
            .FileDrive = gExportReportDrive
            .FileFormat = ExportFormats.efPDF
            .FileName = gAcctInfo.AccountName & " - " & gAcctInfo.Title
        End With
        frm.ShowDialog()
        If frm.ModalResult <> DialogResult.Cancel Then
            gExportReportDir = frm.FileDir
            gExportReportDrive = frm.FileDrive
            Return ExportReports(oReport, frm.FileFormat, frm.FileName, frm.FileExtension, frm, gAcctInfo.Title)
        End If
        Exit Function
ErrorHandler:
        ExportReports = Err.Number
    End Function

    ''' <summary>
    ''' The report of the first report viewer among the window's controls.
    ''' </summary>
    Private Function ShownReport(ByVal oParent As Control) As ReportDocument
        For Each oControl As Control In oParent.Controls
            If TypeOf oControl Is CrystalReportViewer Then Return CType(oControl, CrystalReportViewer).ReportSource
            Dim oReport As ReportDocument = ShownReport(oControl)
            If oReport IsNot Nothing Then Return oReport
        Next
        Return Nothing
    End Function

    ' -----------------------------------------------------------------------------
    ' -- sub :ExportReports
    ' Purpose : Export the Report (built by the caller) to the file and format chosen in frmFile
    ' -----------------------------------------------------------------------------
    Function ExportReports(ByVal masterReport As ReportDocument, ByVal eCurrentFormat As ExportFormats, _
                   ByVal sFileName As String, _
                   ByVal sFileExtension As String, _
                   ByVal frmSaveFile As frmFile, _
                   ByVal sMasterReportName As String) As Long

        Dim oDestinationOptions As DiskFileDestinationOptions
        Dim oExportOptions As ExportOptions
        Dim oPDFFormatOptions As New PdfRtfWordFormatOptions
        Dim oHTMLFormatOptions As New HTMLFormatOptions
        oPDFFormatOptions.FirstPageNumber = 1
        ' The report is built first so the engine can count its pages. The range 1 to the last
        ' page exports the whole report. These options are shared by PDF, RTF and Word.
        oPDFFormatOptions.LastPageNumber = _
                        masterReport.FormatEngine.GetLastPageNumber(New ReportPageRequestContext)
        oPDFFormatOptions.UsePageRange = True
        oExportOptions = masterReport.ExportOptions
        oDestinationOptions = New DiskFileDestinationOptions()

        ' Only the last four characters are compared, so "report.pdf" with ".pdf" is kept and
        ' "report" becomes "report.pdf". A name shorter than four characters throws
        ' ArgumentOutOfRangeException.
        If sFileName.Substring(sFileName.Length - 4, 4) = sFileExtension Then
            oDestinationOptions.DiskFileName = frmSaveFile.lstFileName.Path & "\" & sFileName
        Else
            oDestinationOptions.DiskFileName = frmSaveFile.lstFileName.Path & "\" & sFileName & sFileExtension
        End If
        oExportOptions.DestinationOptions = oDestinationOptions
        oExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
        Dim sDescription As String

        ' A format not listed exports nothing and leaves sDescription as Nothing, yet the callback
        ' below still runs.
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
                masterReport.ExportToDisk(ExportFormatType.HTML40, oDestinationOptions.DiskFileName)
                sDescription = "'" & gAcctInfo.AccountName & " - " & sMasterReportName & _
                                    "' " & ReportText(1006)

            Case ExportFormats.efExcel
                oExportOptions.ExportFormatType = ExportFormatType.Excel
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
        retVal = goClientCallback.CallBack(34S, String.Empty, sDescription, _
                                            gAcctInfo.PanelGUID, gAcctInfo.PanelTypeName, _
                                            gAcctInfo.AccountName)
        ' The Long result is converted to Boolean, so any nonzero return raises the error.
        If retVal Then Err.Raise(-2147214801)
    End Function

End Module
