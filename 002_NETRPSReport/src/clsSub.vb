''' <summary>
''' One Sub_Report row of a master report: the property page (or special case) it shows, its
''' place in the master and the layout (Designer) and position it is printed with.
''' </summary>
Friend Class clsSub
    Public mlPageID As Integer
    Public msSpecialCaseID As String
    Public mlSubReportIndex As Integer
    Public msPosition As String
    Public msDesignerID As String
End Class
