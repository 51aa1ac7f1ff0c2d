Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Typed report for ReportMasterTemplate.rpt, the two-column panel report layout.
''' </summary>
Public Class ReportMasterTemplate
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "ReportMasterTemplate.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Typed report for PanelReport.rpt.
''' </summary>
Public Class PanelReport
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "PanelReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Typed report for FiveColumnReport.rpt, the five-column panel report layout.
''' </summary>
Public Class FiveColumnReport
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "FiveColumnReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Typed report for 14ColumnListReport.rpt, the list report layout of 14 columns.
''' </summary>
Public Class Crystal_Report114ColumnListReport
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "14ColumnListReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class

''' <summary>
''' Typed report for 40ColumnListReport.rpt, the list report layout of 40 columns.
''' </summary>
Public Class Crystal_Report140ColumnListReport
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "40ColumnListReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
