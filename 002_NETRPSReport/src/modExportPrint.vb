''' <summary>
''' Save As and Print of the report windows that keep no export or print routine of their own
''' (Viewer, NotesReportsForm, CompareReportCode; ReportsListDialog and frmPrint for the checked
''' reports). Each returns 0, or the error number.
''' </summary>
Module modExportPrint
    Function ExportReports() As Long
        Throw New NotImplementedException("ExportReports")
    End Function

    Function PrintReports() As Long
        Throw New NotImplementedException("PrintReports")
    End Function
End Module
