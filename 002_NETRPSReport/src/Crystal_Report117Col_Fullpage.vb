' Exposes the embedded layout 17Col_Fullpage.rpt as a ReportClass subclass, with properties that
' return its sections by position. The engine finds the layout through ResourceName and
' FullResourceName, and each Section property indexes ReportDefinition.Sections directly. This
' layout has five named sections and no group header or footer, so
' CachedCrystal_Report117Col_Fullpage gets a report with a flatter section list than the column
' list reports.
Imports System

Public Class Crystal_Report117Col_Fullpage
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The setter is empty, so this file name is fixed. It must match the embedded layout.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "17Col_Fullpage.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' This always returns True, whatever is assigned.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' The resource name is the prefix followed by the file name, here NET_RPSReport plus a dot
    ''' plus 17Col_Fullpage.rpt. The two must change together.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "NET_RPSReport.17Col_Fullpage.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property
    
    ''' <summary>
    ''' The property is hidden from the designer grid and from designer serialization because it
    ''' only reads the loaded layout.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The sections map one to one onto indexes 0 to 4, and their names match their
            ' positions.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section3 reads index 2 here, whereas the column list reports read index 3 for their
            ' Section3 because their group header takes index 2.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 4 is the last used, so the layout must have at least five sections for this
            ' getter to work.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
End Class
