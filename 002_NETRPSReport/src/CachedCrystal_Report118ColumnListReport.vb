' Provides the Crystal Reports cache with Crystal_Report118ColumnListReport documents under a
' hard-coded policy. The cache reads the three policy properties and then calls CreateReport
' whenever it needs a new document. The setters are empty, so assigning any policy property leaves
' its value unchanged. The class holds no state of its own.
Imports System

<Global.System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrystal_Report118ColumnListReport
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This always returns True, so the report is offered for caching.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return true
        End Get
        Set
        End Set
    End Property
    
    ''' <summary>
    ''' This always returns False, and any assignment is ignored.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return false
        End Get
        Set
        End Set
    End Property
    
    ''' <summary>
    ''' This returns the library's default timeout constant. The setter does nothing.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As Global.System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set
        End Set
    End Property
    
    ''' <summary>
    ''' Each call constructs a new Crystal_Report118ColumnListReport. Its Site is copied from this
    ''' component's, so it is Nothing if this component is unsited.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim tempReport As Crystal_Report118ColumnListReport
        tempReport = New Crystal_Report118ColumnListReport
        tempReport.Site = Me.Site
        Return tempReport
    End Function
    
    ''' <summary>
    ''' This ignores the request and returns Nothing on every call.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing
        Return key
    End Function
End Class
