' Wraps the report layout embedded as NET_RPSReport.9ColumnListReport.rpt in a typed report class,
' and adds a component that creates instances of it for the Crystal Reports caching layer. The
' report class names the resource and exposes seven sections by index, including one group header
' and one group footer. The cached component builds the report in CreateReport and returns fixed
' cache settings. Both classes exist only when the CRYSTAL_VER constant is 0.
#If CRYSTAL_VER = 0 Then
''' <summary>
''' The class itself holds no logic. The grouping, fields and formatting all come from the embedded
''' .rpt that the engine loads through the resource names below.
''' </summary>
Public Class Crystal_Report19ColumnListReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fixed file name, and the setter discards assignments.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "9ColumnListReport.rpt"
        End Get
        Set(ByVal value As String)
            ' do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always True. Writes are ignored.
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
    ''' This must equal the embedded .rpt's manifest name, which is the root namespace and the file
    ''' name. If the file or namespace is renamed without updating this, loading fails.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "NET_RPSReport.9ColumnListReport.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Every section accessor reads by position, and the names do not track the index once the
    ''' group sections appear. Section1 is index 0, Section2 is 1, GroupHeaderSection1 is 2,
    ''' Section3 is 3, GroupFooterSection1 is 4, Section4 is 5 and Section5 is 6. The attributes
    ''' hide these properties from the property grid and from designer serialization.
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
    ''' <summary>
    ''' Index 2 is the group header, which places Section3 at index 3 between the header and footer.
    ''' Adding or removing a group in the .rpt shifts every later index, so these properties would
    ''' then return the wrong sections.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(2)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(3)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(4)
        End Get
    End Property
    ''' <summary>
    ''' Section4 and Section5 sit at indexes 5 and 6, after the group footer, so their names are
    ''' offset from their positions by one.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(5)
        End Get
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return ReportDefinition.Sections(6)
        End Get
    End Property
End Class

''' <summary>
''' The toolbox image is the report.bmp resource taken from beside the ExportOptions type.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.[Shared].ExportOptions), "report.bmp")> _
Public Class CachedCrystal_Report19ColumnListReport
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Always True. The empty setter keeps caching enabled.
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
    ''' Always False, and any assigned value is ignored.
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
    ''' Returns the library's default timeout constant. Setting it does nothing.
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
    ''' Each call returns a new report instance that shares this component's Site, which is Nothing
    ''' if the component was never sited.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As Crystal_Report19ColumnListReport = New Crystal_Report19ColumnListReport()
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' The request is never read, and Nothing is always returned, so no custom per-request cache
    ''' key is given.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.[Shared].RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function
End Class
#End If
