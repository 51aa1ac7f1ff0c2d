' Gives typed access to the MainListReport.rpt layout embedded in the assembly. ResourceName tells
' the ReportClass base which embedded resource to load, and each read-only property returns one
' section of the loaded definition at a fixed position. The class holds no data or state of its
' own; CachedMainListReport creates its instances. Thirty-five sections are reached, at indexes 0
' through 34. The column counts in the D_ names do not follow index order, so the hard-coded
' position, not the name, decides which section each property returns.
Imports NET_Rps
Imports System.Data.SqlClient

Public Class MainListReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    ''' <summary>
    ''' The base class loads the layout from the embedded resource with this name, so the string
    ''' must match the .rpt resource. The setter ignores assignments, so the name cannot be changed
    ''' at run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "MainListReport.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#Region "Auto-generated Fields and Parameters Information"

    ''' <summary>
    ''' Browsable(False) hides the property from the property grid, and Hidden keeps the designer
    ''' from writing it into generated code. The section is fetched from ReportDefinition on every
    ''' access, so nothing is held in this class.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 0 is the first section in the layout's order. Every index in this region
            ' assumes the .rpt keeps exactly this section order; adding, removing or moving a
            ' section in the designer shifts which Section each property returns.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property


    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section1 and Section2 take the first two positions. The D_ column sections start at
            ' index 2.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_4ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The number in a name is not its index: D_4ColumnListReport is position 2 and
            ' D_5ColumnListReport position 3.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_5ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_3ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_3ColumnListReport comes after D_4 and D_5, at position 4, so the first three
            ' column sections are not in count order.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_6ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' From D_6ColumnListReport through D_24ColumnListReport the index is the column count
            ' minus one, for example 6 − 1 = 5 here.
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property


    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_7ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Following the count-minus-one rule, D_7ColumnListReport maps to 7 − 1 = 6.
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_8ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_9ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_10ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_10ColumnListReport maps to 10 − 1 = 9, in the same unbroken run.
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_11ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_12ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_13ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_14ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_14ColumnListReport maps to 14 − 1 = 13. The run has no gaps between 6 and 24.
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_15ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_16ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(15)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_17ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(16)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_18ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_18ColumnListReport maps to 18 − 1 = 17.
            Return Me.ReportDefinition.Sections(17)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_19ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(18)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_20ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(19)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_21ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(20)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_22ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_22ColumnListReport maps to 22 − 1 = 21.
            Return Me.ReportDefinition.Sections(21)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_23ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(22)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_24ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_24ColumnListReport at index 23 is the last section that follows the
            ' count-minus-one rule. The next two positions go to D_1 and D_2.
            Return Me.ReportDefinition.Sections(23)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_1ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_1ColumnListReport sits at index 24, after D_24, so the one-column section is not
            ' at the front despite its number.
            Return Me.ReportDefinition.Sections(24)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_2ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_2ColumnListReport takes index 25. From D_25 onward the index becomes the column
            ' count plus one.
            Return Me.ReportDefinition.Sections(25)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_25ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Plus-one example: D_25ColumnListReport maps to 25 + 1 = 26.
            Return Me.ReportDefinition.Sections(26)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_26ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(27)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_27ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_27ColumnListReport maps to 27 + 1 = 28, in the same plus-one run.
            Return Me.ReportDefinition.Sections(28)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_28ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(29)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_29ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(30)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_30ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_30ColumnListReport maps to 30 + 1 = 31.
            Return Me.ReportDefinition.Sections(31)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property D_31ColumnListReport() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' D_31ColumnListReport at index 32 is the highest-numbered column section. The two
            ' remaining positions belong to non-D_ sections.
            Return Me.ReportDefinition.Sections(32)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section4 and Section5 take indexes 33 and 34, so every property here depends on the
            ' layout holding at least 35 sections in this order.
            Return Me.ReportDefinition.Sections(33)
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 34 is the last position this class reaches. Any section added after it in the
            ' .rpt has no typed property and must be read from ReportDefinition.Sections directly.
            Return Me.ReportDefinition.Sections(34)
        End Get
    End Property
#End Region

End Class
