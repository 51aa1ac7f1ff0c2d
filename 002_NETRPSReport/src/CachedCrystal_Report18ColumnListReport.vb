Option Strict Off
Option Explicit On

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel

<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions),"report.bmp")> _
Public Class CachedCrystal_Report18ColumnListReport
    Inherits Component
    Implements ICachedReport
	Public Sub New()
		MyBase.New
	End Sub
	
	''' <summary>
	''' Always true; the setter discards any value assigned.
	''' </summary>
	Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
		Get
			Return true
		End Get
		Set
			'do nothing
		End Set
	End Property
	
	''' <summary>
	''' Always false; assigning it has no effect.
	''' </summary>
	Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
		Get
			Return false
		End Get
		Set
			'do nothing
		End Set
	End Property
	
	''' <summary>
	''' Always the shared default; assignments are ignored.
	''' </summary>
	Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
		Get
			Return CachedReportConstants.DEFAULT_TIMEOUT
		End Get
		Set
			'do nothing
		End Set
	End Property
	
	Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
		' Each call builds a new report instance.
		Dim report As Crystal_Report18ColumnListReport = New Crystal_Report18ColumnListReport
		' Hands this component's Site to the new report, so both share one container and its
		' services; an unsited component passes Nothing.
		report.Site = Me.Site
		Return report
	End Function
	
	Public Overridable Function GetCustomizedCacheKey(request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
		Dim key As String = nothing
		'The default cache Key is nothing which uses 
		'ReportName|SortFields|GroupNameFields as the cache key
		'if you need to customize the cache key generation process
		'use this method to return your custom key based on the
		'RequestContext object
		
		Return key
	End Function
End Class
