' Wraps the report layout embedded as NET_RPSReport.CompareCrystalReport.rpt in a typed report
' class, and adds a component that gives the Crystal Reports caching layer new instances of it.
' CompareCrystalReport names the embedded resource and exposes five sections by index.
' CachedCompareCrystalReport constructs it in CreateReport and answers the cache's queries with
' constants. Both classes compile only when CRYSTAL_VER is 0.
#If CRYSTAL_VER = 0 Then
''' <summary>
''' The class contains no logic of its own. The engine loads the embedded .rpt named below and takes
''' the layout and data definitions from it.
''' </summary>
Public Class CompareCrystalReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constant name. The setter drops whatever is assigned.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "CompareCrystalReport.rpt"
        End Get
        Set(ByVal value As String)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always True, and writes are ignored.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' This must match the embedded resource's manifest name, which is the root namespace plus the
    ''' file name. Renaming either part without changing this string prevents the report from
    ''' loading.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "NET_RPSReport.CompareCrystalReport.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Sections are read by position, with Section1 through Section5 covering indexes 0 to 4.
    ''' Reordering or inserting sections in the .rpt changes what each property returns. The
    ''' attributes keep these properties out of the property grid and out of designer serialization.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(0)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(1)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(2)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(3)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(4)
        End Get
    End Property
End Class

''' <summary>
''' The toolbox icon is the report.bmp resource next to the ExportOptions type.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.[Shared].ExportOptions), "report.bmp")> _
Public Class CachedCompareCrystalReport
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Always True. The empty setter means caching cannot be disabled here.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always False, whatever is assigned.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Returns the library's default timeout constant, and assignments are ignored.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Makes a new CompareCrystalReport on every call and passes it this component's Site, which is
    ''' Nothing when the component is unsited.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As CompareCrystalReport = New CompareCrystalReport()
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' The request is not read and Nothing is returned every time, so no custom cache key is
    ''' supplied.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.[Shared].RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function
End Class
#End If
