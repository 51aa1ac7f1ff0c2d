' Supplies Master report instances to the Crystal Reports caching layer through ICachedReport. The
' properties return fixed answers: the report is cacheable, database logon information is not
' shared, and the library's default timeout applies. Their setters ignore assigned values.
' CreateReport builds a fresh Master on each call, and GetCustomizedCacheKey returns Nothing
' without looking at the request, so the library's default key is what identifies cached copies.
Imports NET_Rps
Imports System.Data.SqlClient


<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedMaster
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Assignments are dropped here and in the two properties below, so the cache always sees these
    ''' fixed values.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get

        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get

        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' Do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A new report per call; passing Site along keeps it in the same container context as this
        ' component, or unsited if this component has none.
        Dim rpt As Master = New Master()
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' The default key is used 
        Dim key As String = Nothing
        ' The request parameter is not consulted, so the result is identical for every request.
        Return key
    End Function

End Class
