' Holds report rows in memory as one typed table of thirty-two string columns inside a DataSet
' subclass, with typed row, event-argument and delegate types nested beside it. The outer class
' builds or rebuilds its single table on construction, on binary or XML deserialization, on
' XmlSerializer reads and on cloning. After each of these steps it calls InitVars so that its
' cached table field points at the table now held in Tables. The table caches its column objects
' in fields that the typed row properties index by, so those fields must be refreshed whenever the
' column set is rebuilt. Row change notifications pass from the base DataTable overrides out
' through four typed events.
Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DataSetListReport")>  _
Public Class DataSetListReport
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the typed table, read by the ForListReport property. InitVars refreshes
    ''' it by looking the table up by name in Tables, so it becomes Nothing once no table of that
    ''' name is present. The typed rows and the column accessors depend on this field pointing at
    ''' the table actually in the collection.
    ''' </summary>
    Private tableForListReport As ForListReportDataTable
    
    ''' <summary>
    ''' Backing store for the SchemaSerializationMode override. It starts as IncludeSchema,
    ''' InitClass assigns the same value again, and Clone copies it to the clone explicitly because
    ''' it is not part of the schema the base Clone copies.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Builds a fresh, empty dataset. InitClass runs between BeginInit and EndInit, so the table
    ''' and its columns are added as one initialization batch. The SchemaChanged handler is then
    ''' attached to both the Tables and Relations collections, so removing a table or relation later
    ''' re-runs InitVars and keeps the cached field consistent.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        ' One delegate instance serves both collections. SchemaChanged ignores Add and Refresh
        ' actions, so the table added by InitClass just above would not reach it even if the
        ' handler were attached earlier.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor used by the runtime formatter. The base call passes false, and
    ''' this constructor then picks one of two paths: a short binary path, or an XML path that
    ''' rebuilds the schema from a string stored in the serialization info.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        ' For binary payloads this constructor does no schema or data reading of its own. It only
        ' rebinds the cached table field, passing false so the table's own InitVars is skipped
        ' because the table's serialization constructor already binds its columns, then attaches
        ' the handlers and returns early.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path reads the schema text stored under the XmlSchema key.
        ' SerializationInfo.GetValue throws if that entry is absent, so a payload without it
        ' cannot be restored through this branch.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the stored schema is loaded into a scratch DataSet first, so the
        ' typed table can be created from it and the dataset-level settings copied before merging.
        ' With any other mode the schema text is read straight into this instance instead.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            ' This constructor does not call InitClass itself, so the typed table is added here
            ' only if the stored schema names a table ForListReport. The table built from it
            ' copies only name, casing, locale, namespace, prefix and capacity, and gets no
            ' columns of its own at this point.
            If (Not (ds.Tables("ForListReport")) Is Nothing) Then
                MyBase.Tables.Add(New ForListReportDataTable(ds.Tables("ForListReport")))
            End If
            ' Dataset-level settings are copied from the scratch schema before the merge, so the
            ' stored name, prefix, namespace, locale, casing and constraint enforcement replace
            ' whatever values this instance had.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with preserveChanges false and MissingSchemaAction.Add copies in every column,
            ' table and constraint from the scratch schema that this instance lacks. That is how
            ' the typed table gains its columns. InitVars then rebinds the cached table and column
            ' fields to the merged objects.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Schema text is read directly into this instance, without a scratch copy or a
            ' separate merge step.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Data is restored only after the schema is in place, so the rows land in the columns
        ' built above. Reversing these two steps would leave the rows with no matching columns.
        Me.GetSerializationData(info, context)
        ' As in the default constructor, handlers are attached after all table additions, so the
        ' rebuild above never triggers InitVars through SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Returns the cached field rather than looking the table up. It is Nothing before InitClass or
    ''' InitVars has run, and again after the table has been removed from Tables.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ForListReport() As ForListReportDataTable
        Get
            Return Me.tableForListReport
        End Get
    End Property
    
    ''' <summary>
    ''' Overridden so the mode lives in this instance's own field and is carried across Clone. The
    ''' deserialization and ReadXmlSerializable paths call DetermineSchemaSerializationMode on the
    ''' incoming data instead of reading this value.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadows the base property only to hide it from designer serialization. It returns the same
    ''' collection, so additions and removals made through it still raise the CollectionChanged
    ''' events that SchemaChanged handles.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Same pattern for relations. No relation is created anywhere in this class, but removing one
    ''' that was added through this collection would still run InitVars through SchemaChanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Called by the base class when it needs the typed structure rebuilt. It repeats the table
    ''' creation of the default constructor inside an initialization batch, but it does not attach
    ''' the SchemaChanged handler.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' The base Clone copies the schema but not the cached fields, and the CType relies on it
    ''' returning an instance of this class. InitVars then binds the clone's fields to the clone's
    ''' own table and columns, so they do not point back into this instance. Finally the mode field
    ''' is copied by hand.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DataSetListReport = CType(MyBase.Clone,DataSetListReport)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning false keeps designer code serialization from writing out the Tables collection,
    ''' because InitClass recreates the table whenever an instance is built.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Entry point for XmlSerializer-style reads. With an inline schema, the instance is Reset and
    ''' the whole document is read into a scratch DataSet, then rebuilt as in the deserialization
    ''' constructor. Without one, ReadXml fills the existing typed structure in place.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset discards the existing tables and relations, so the rebuild below starts from
            ' an empty schema. The cached table field is stale from here until InitVars runs at
            ' the end of this branch.
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ' The scratch DataSet reads both the inline schema and the data, so the Merge below
            ' brings in rows as well as columns.
            ds.ReadXml(reader)
            If (Not (ds.Tables("ForListReport")) Is Nothing) Then
                MyBase.Tables.Add(New ForListReportDataTable(ds.Tables("ForListReport")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Schema and rows are merged in one step. preserveChanges false would let incoming
            ' values overwrite matching rows, but after Reset the target holds no rows to conflict
            ' with.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an inline schema, the reader's content goes into the structure this instance
            ' already has, and InitVars afterwards rebinds the cached fields in case the read
            ' added or replaced schema elements.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Produces the schema as an XmlSchema object by writing it to a memory stream and parsing it
    ''' back. Nothing is passed for the writer encoding and for the validation callback.
    ''' GetTypedDataSetSchema and GetTypedTableSchema both rely on this method.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing, otherwise the reader would start at the end
        ' and find no schema to parse.
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Default refresh, which also rebinds the table's column fields. This form is used after
    ''' cloning, merging, reading and schema-change events.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' Looks the table up by name, so the field follows whatever table object currently holds that
    ''' name. The CType throws if a table named ForListReport exists but is not of the typed class.
    ''' With initTable false only the dataset-level field is updated, as on the binary
    ''' deserialization path.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableForListReport = CType(MyBase.Tables("ForListReport"),ForListReportDataTable)
        If (initTable = true) Then
            ' Guards the case where no table of that name exists, for example after it has been
            ' removed from Tables.
            If (Not (Me.tableForListReport) Is Nothing) Then
                Me.tableForListReport.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Sets the dataset identity and schema settings, then creates the typed table, whose own
    ''' constructor adds all the columns, and registers it. The field is assigned before Tables.Add,
    ''' so ForListReport returns the table as soon as it is in the collection.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        ' These names and this namespace appear in the XML schema and data that this instance
        ' writes, and GetTypedTableSchema copies the namespace into a fixed attribute.
        Me.DataSetName = "DataSetListReport"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DataSetListReport.xsd"
        ' The table declares no keys or unique constraints, so with enforcement on only
        ' constraints brought in by later reads or merges are checked.
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableForListReport = New ForListReportDataTable
        MyBase.Tables.Add(Me.tableForListReport)
    End Sub
    
    ''' <summary>
    ''' Keeps the ForListReport property out of designer serialization, matching the Tables and
    ''' Relations overrides.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeForListReport() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Only Remove actions refresh the cache. When the typed table itself is removed, InitVars
    ''' finds no table by that name and sets the field to Nothing, so ForListReport then returns
    ''' Nothing. Add and Refresh actions leave the field as it was.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Named by the XmlSchemaProvider attribute on the class, so XmlSerializer calls it to describe
    ''' this type. It builds a throwaway instance, adds that instance's full schema to the caller's
    ''' set, and returns a complex type whose only particle is an any-element wildcard in the
    ''' dataset's namespace.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DataSetListReport = New DataSetListReport
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
        ' The schema comes from a newly constructed instance each call, so it reflects the
        ' InitClass defaults rather than changes made to the schema of any other instance at run
        ' time.
        xs.Add(ds.GetSchemaSerializable)
        Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
        any1.Namespace = ds.Namespace
        sequence.Items.Add(any1)
        type.Particle = sequence
        Return type
    End Function
    
    ''' <summary>
    ''' Signature shared by all four typed row events. The argument carries the typed row and the
    ''' DataRowAction taken from the base event.
    ''' </summary>
    Public Delegate Sub ForListReportRowChangeEventHandler(ByVal sender As Object, ByVal e As ForListReportRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class ForListReportDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Cached column references, one for each column Col1 to Col32. The typed row properties
        ''' index rows by these objects rather than by name, so the fields must point at the columns
        ''' currently in this table's Columns collection, which InitVars ensures.
        ''' </summary>
        Private columnCol1 As Global.System.Data.DataColumn
        
        Private columnCol2 As Global.System.Data.DataColumn
        
        Private columnCol3 As Global.System.Data.DataColumn
        
        Private columnCol4 As Global.System.Data.DataColumn
        
        Private columnCol5 As Global.System.Data.DataColumn
        
        Private columnCol6 As Global.System.Data.DataColumn
        
        Private columnCol7 As Global.System.Data.DataColumn
        
        Private columnCol8 As Global.System.Data.DataColumn
        
        Private columnCol9 As Global.System.Data.DataColumn
        
        Private columnCol10 As Global.System.Data.DataColumn
        
        Private columnCol11 As Global.System.Data.DataColumn
        
        Private columnCol12 As Global.System.Data.DataColumn
        
        Private columnCol13 As Global.System.Data.DataColumn
        
        Private columnCol14 As Global.System.Data.DataColumn
        
        Private columnCol15 As Global.System.Data.DataColumn
        
        Private columnCol16 As Global.System.Data.DataColumn
        
        Private columnCol17 As Global.System.Data.DataColumn
        
        Private columnCol18 As Global.System.Data.DataColumn
        
        Private columnCol19 As Global.System.Data.DataColumn
        
        Private columnCol20 As Global.System.Data.DataColumn
        
        Private columnCol21 As Global.System.Data.DataColumn
        
        Private columnCol22 As Global.System.Data.DataColumn
        
        Private columnCol23 As Global.System.Data.DataColumn
        
        Private columnCol24 As Global.System.Data.DataColumn
        
        Private columnCol25 As Global.System.Data.DataColumn
        
        Private columnCol26 As Global.System.Data.DataColumn
        
        Private columnCol27 As Global.System.Data.DataColumn
        
        Private columnCol28 As Global.System.Data.DataColumn
        
        Private columnCol29 As Global.System.Data.DataColumn
        
        Private columnCol30 As Global.System.Data.DataColumn
        
        Private columnCol31 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Last of the thirty-two fields. The value array in AddForListReportRow must stay in the
        ''' same order in which InitClass adds these columns.
        ''' </summary>
        Private columnCol32 As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Standalone construction. The table name is set before InitClass, and the columns are
        ''' added inside a BeginInit and EndInit batch.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ForListReport"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Called by the dataset's rebuild paths with a table read from a schema. It copies name,
        ''' prefix and capacity, and copies case sensitivity, locale and namespace only where the
        ''' source differs from its own dataset, so otherwise inherited values stay inherited. The
        ''' source must belong to a DataSet, because table.DataSet is read without a check. No
        ''' columns are created here, so the caller merges them in and then runs InitVars.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form, so two CultureInfo objects with the same
            ' name count as equal and the locale is not copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Serialization constructor for the table on its own. The base restores columns and rows,
        ''' and InitVars then binds the column fields to the restored columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Column accessors return the cached fields without any lookup. A field is Nothing if
        ''' InitVars ran on a table that has no column by that name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol6
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol7
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol8
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol9
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol11
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol14
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol15
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col17Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol17
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col18Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol18
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col19Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol19
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col20Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol20
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col21Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol21
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col22Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol22
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col23Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol23
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col24Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol24
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col25Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol25
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col26Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol26
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col27Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol27
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col28Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol28
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col29Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol29
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col30Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol30
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col31Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol31
            End Get
        End Property
        
        ''' <summary>
        ''' Because this accessor reads the field and not the collection, a column renamed after
        ''' InitVars is still returned here, even though a lookup by its old name would now fail.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Col32Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCol32
            End Get
        End Property
        
        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that remain until
        ''' AcceptChanges. For example, three added rows with one of them deleted but not yet
        ''' accepted still give 3.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Positional access into Rows. An index outside 0 to Count minus 1 throws from the
        ''' collection. The cast assumes every row was created through NewRowFromBuilder, which
        ''' holds for rows this table creates.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ForListReportRow
            Get
                Return CType(Me.Rows(index),ForListReportRow)
            End Get
        End Property
        
        ''' <summary>
        ''' The four typed events are raised from the matching On overrides below, each after the
        ''' base handling, so listeners to the untyped events always run first.
        ''' </summary>
        Public Event ForListReportRowChanging As ForListReportRowChangeEventHandler
        
        Public Event ForListReportRowChanged As ForListReportRowChangeEventHandler
        
        Public Event ForListReportRowDeleting As ForListReportRowChangeEventHandler
        
        Public Event ForListReportRowDeleted As ForListReportRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row that is already built, normally one from NewForListReportRow. The base
        ''' collection throws if the row belongs to another table or is already in this one.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddForListReportRow(ByVal row As ForListReportRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Builds, fills and adds a row in one call. Values map to columns by position, following
        ''' the order in which InitClass adds the columns. For example, passing "a" then "b" as the
        ''' first two arguments stores "a" in Col1 and "b" in Col2, so swapping two arguments swaps
        ''' the columns they land in.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddForListReportRow( _
                    ByVal Col1 As String,  _
                    ByVal Col2 As String,  _
                    ByVal Col3 As String,  _
                    ByVal Col4 As String,  _
                    ByVal Col5 As String,  _
                    ByVal Col6 As String,  _
                    ByVal Col7 As String,  _
                    ByVal Col8 As String,  _
                    ByVal Col9 As String,  _
                    ByVal Col10 As String,  _
                    ByVal Col11 As String,  _
                    ByVal Col12 As String,  _
                    ByVal Col13 As String,  _
                    ByVal Col14 As String,  _
                    ByVal Col15 As String,  _
                    ByVal Col16 As String,  _
                    ByVal Col17 As String,  _
                    ByVal Col18 As String,  _
                    ByVal Col19 As String,  _
                    ByVal Col20 As String,  _
                    ByVal Col21 As String,  _
                    ByVal Col22 As String,  _
                    ByVal Col23 As String,  _
                    ByVal Col24 As String,  _
                    ByVal Col25 As String,  _
                    ByVal Col26 As String,  _
                    ByVal Col27 As String,  _
                    ByVal Col28 As String,  _
                    ByVal Col29 As String,  _
                    ByVal Col30 As String,  _
                    ByVal Col31 As String,  _
                    ByVal Col32 As String) As ForListReportRow
            Dim rowForListReportRow As ForListReportRow = CType(Me.NewRow,ForListReportRow)
            ' The array holds exactly thirty-two entries. ItemArray throws if an array has more
            ' entries than the table has columns, which guards against columns being removed from
            ' the table.
            Dim columnValuesArray() As Object = New Object() {Col1, Col2, Col3, Col4, Col5, Col6, Col7, Col8, Col9, Col10, Col11, Col12, Col13, Col14, Col15, Col16, Col17, Col18, Col19, Col20, Col21, Col22, Col23, Col24, Col25, Col26, Col27, Col28, Col29, Col30, Col31, Col32}
            ' The row is filled while still detached and added afterwards, so it enters Rows with
            ' all its values already set.
            rowForListReportRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowForListReportRow)
            Return rowForListReportRow
        End Function
        
        ''' <summary>
        ''' Enumerates Rows directly, so a For Each over the table yields typed rows as Object and,
        ''' like Count, includes rows in the Deleted state.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base Clone creates the copy through CreateInstance and copies the schema. InitVars
        ''' then rebinds the copy's cached column fields to its own columns before it is returned.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ForListReportDataTable = CType(MyBase.Clone,ForListReportDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Returning the typed class is what lets the cast in Clone succeed. A plain DataTable here
        ''' would make that CType throw.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ForListReportDataTable
        End Function
        
        ''' <summary>
        ''' Rebinds each field by column name. A missing name sets that field to Nothing instead of
        ''' raising an error, so the failure only shows later, when a row property for that column
        ''' is used.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnCol1 = MyBase.Columns("Col1")
            Me.columnCol2 = MyBase.Columns("Col2")
            Me.columnCol3 = MyBase.Columns("Col3")
            Me.columnCol4 = MyBase.Columns("Col4")
            Me.columnCol5 = MyBase.Columns("Col5")
            Me.columnCol6 = MyBase.Columns("Col6")
            Me.columnCol7 = MyBase.Columns("Col7")
            Me.columnCol8 = MyBase.Columns("Col8")
            Me.columnCol9 = MyBase.Columns("Col9")
            Me.columnCol10 = MyBase.Columns("Col10")
            Me.columnCol11 = MyBase.Columns("Col11")
            Me.columnCol12 = MyBase.Columns("Col12")
            Me.columnCol13 = MyBase.Columns("Col13")
            Me.columnCol14 = MyBase.Columns("Col14")
            Me.columnCol15 = MyBase.Columns("Col15")
            Me.columnCol16 = MyBase.Columns("Col16")
            Me.columnCol17 = MyBase.Columns("Col17")
            Me.columnCol18 = MyBase.Columns("Col18")
            Me.columnCol19 = MyBase.Columns("Col19")
            Me.columnCol20 = MyBase.Columns("Col20")
            Me.columnCol21 = MyBase.Columns("Col21")
            Me.columnCol22 = MyBase.Columns("Col22")
            Me.columnCol23 = MyBase.Columns("Col23")
            Me.columnCol24 = MyBase.Columns("Col24")
            Me.columnCol25 = MyBase.Columns("Col25")
            Me.columnCol26 = MyBase.Columns("Col26")
            Me.columnCol27 = MyBase.Columns("Col27")
            Me.columnCol28 = MyBase.Columns("Col28")
            Me.columnCol29 = MyBase.Columns("Col29")
            Me.columnCol30 = MyBase.Columns("Col30")
            Me.columnCol31 = MyBase.Columns("Col31")
            Me.columnCol32 = MyBase.Columns("Col32")
        End Sub
        
        ''' <summary>
        ''' Creates all thirty-two columns as String columns with no expression, in the order Col1
        ''' to Col32. That order fixes the ItemArray positions used by AddForListReportRow. No
        ''' defaults, nullability rules or keys are set, so every column accepts DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' MappingType.Element makes each value a child element of the row in XML, not an
            ' attribute.
            Me.columnCol1 = New Global.System.Data.DataColumn("Col1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol1)
            Me.columnCol2 = New Global.System.Data.DataColumn("Col2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol2)
            Me.columnCol3 = New Global.System.Data.DataColumn("Col3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol3)
            Me.columnCol4 = New Global.System.Data.DataColumn("Col4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol4)
            Me.columnCol5 = New Global.System.Data.DataColumn("Col5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol5)
            Me.columnCol6 = New Global.System.Data.DataColumn("Col6", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol6)
            Me.columnCol7 = New Global.System.Data.DataColumn("Col7", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol7)
            Me.columnCol8 = New Global.System.Data.DataColumn("Col8", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol8)
            Me.columnCol9 = New Global.System.Data.DataColumn("Col9", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol9)
            Me.columnCol10 = New Global.System.Data.DataColumn("Col10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol10)
            Me.columnCol11 = New Global.System.Data.DataColumn("Col11", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol11)
            Me.columnCol12 = New Global.System.Data.DataColumn("Col12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol12)
            Me.columnCol13 = New Global.System.Data.DataColumn("Col13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol13)
            Me.columnCol14 = New Global.System.Data.DataColumn("Col14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol14)
            Me.columnCol15 = New Global.System.Data.DataColumn("Col15", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol15)
            Me.columnCol16 = New Global.System.Data.DataColumn("Col16", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol16)
            Me.columnCol17 = New Global.System.Data.DataColumn("Col17", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol17)
            Me.columnCol18 = New Global.System.Data.DataColumn("Col18", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol18)
            Me.columnCol19 = New Global.System.Data.DataColumn("Col19", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol19)
            Me.columnCol20 = New Global.System.Data.DataColumn("Col20", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol20)
            Me.columnCol21 = New Global.System.Data.DataColumn("Col21", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol21)
            Me.columnCol22 = New Global.System.Data.DataColumn("Col22", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol22)
            Me.columnCol23 = New Global.System.Data.DataColumn("Col23", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol23)
            Me.columnCol24 = New Global.System.Data.DataColumn("Col24", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol24)
            Me.columnCol25 = New Global.System.Data.DataColumn("Col25", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol25)
            Me.columnCol26 = New Global.System.Data.DataColumn("Col26", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol26)
            Me.columnCol27 = New Global.System.Data.DataColumn("Col27", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol27)
            Me.columnCol28 = New Global.System.Data.DataColumn("Col28", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol28)
            Me.columnCol29 = New Global.System.Data.DataColumn("Col29", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol29)
            Me.columnCol30 = New Global.System.Data.DataColumn("Col30", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol30)
            Me.columnCol31 = New Global.System.Data.DataColumn("Col31", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol31)
            Me.columnCol32 = New Global.System.Data.DataColumn("Col32", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCol32)
        End Sub
        
        ''' <summary>
        ''' Creates a detached typed row with this table's schema. The row is not in Rows until it
        ''' is passed to AddForListReportRow, and all of its columns start as DBNull because no
        ''' column has a default value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewForListReportRow() As ForListReportRow
            Return CType(Me.NewRow,ForListReportRow)
        End Function
        
        ''' <summary>
        ''' This hook makes NewRow, and reads or merges into this table, produce ForListReportRow
        ''' objects. The casts in Item, NewForListReportRow and the event overrides depend on it.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ForListReportRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base class which type to use when it allocates row arrays, so those arrays can
        ''' hold ForListReportRow elements.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ForListReportRow)
        End Function
        
        ''' <summary>
        ''' Base handling runs first, so the untyped RowChanged event fires before the typed one.
        ''' The typed argument wraps the same row and action, for example Add after
        ''' AddForListReportRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ForListReportRowChanged(Me, New ForListReportRowChangeEvent(CType(e.Row,ForListReportRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Changing fires before the change is applied. An exception thrown by a typed handler
        ''' propagates out of the base operation, so the change does not complete.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ForListReportRowChanging(Me, New ForListReportRowChangeEvent(CType(e.Row,ForListReportRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised after a row is marked deleted. The row can still be reached, but reading its
        ''' current values through the typed properties throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ForListReportRowDeleted(Me, New ForListReportRowChangeEvent(CType(e.Row,ForListReportRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Raised before deletion while the row's values can still be read, so this is the point at
        ''' which handlers can inspect a row that is being deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ForListReportRowDeleting(Me, New ForListReportRowChangeEvent(CType(e.Row,ForListReportRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the deletion together. Unlike Delete, it leaves
        ''' no Deleted row behind to show up in Count or in enumeration.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveForListReportRow(ByVal row As ForListReportRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Schema provider for the table type. It adds the whole dataset schema to the set and
        ''' returns a complex type made of a lax wildcard in the XML Schema namespace, allowed any
        ''' number of times, followed by one required lax wildcard in the diffgram namespace. Fixed
        ''' namespace and tableTypeName attributes identify the table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DataSetListReport = New DataSetListReport
            xs.Add(ds.GetSchemaSerializable)
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            ' MinOccurs 0 together with MaxOccurs Decimal.MaxValue makes this wildcard optional
            ' and effectively unbounded.
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' The diffgram wildcard must appear exactly once, because MaxOccurs keeps its default
            ' of 1.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            ' Fixed to the namespace of a newly built dataset, as set by its InitClass, and not to
            ' that of any particular instance at run time.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ForListReportDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ForListReportRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Typed table captured when the row is built. Every row property goes through it to reach
        ''' the cached column objects, so the cast in the constructor throws if the row is built for
        ''' a table of any other type.
        ''' </summary>
        Private tableForListReport As ForListReportDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableForListReport = CType(Me.Table,ForListReportDataTable)
        End Sub
        
        ''' <summary>
        ''' Reads the value by column object. DBNull fails the String cast with
        ''' InvalidCastException, which is rethrown as StrongTypingException, so check IsCol1Null
        ''' before reading. For example, a row added with "x" as Col1 returns "x". After SetCol1Null
        ''' the getter throws while IsCol1Null returns True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col1() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col1' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                ' Each assignment raises the table's changing and changed events, so typed
                ' handlers see every property set as a separate change unless the caller brackets
                ' the edits with BeginEdit and EndEdit.
                Me(Me.tableForListReport.Col1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as Col1. The exception message names the column, so a failure during a bulk
        ''' read shows which column held DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col2() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col2' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col3() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col3' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col3Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads the current version. For a Deleted row the indexer throws an exception that is not
        ''' an InvalidCastException, so it passes through the catch unchanged and is not reported as
        ''' a DBNull problem.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col4() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col4' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col5() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col5Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col5' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col5Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col6() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col6Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col6' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col6Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' On a detached row just returned by NewForListReportRow, this getter throws
        ''' StrongTypingException, because every column starts as DBNull until it is set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col7() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col7Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col7' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col7Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col8() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col8Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col8' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col8Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col9() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col9Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col9' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col9Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The CType here is explicit, so the conversion from the stored Object to String is the
        ''' same whether or not Option Strict is on. A stored String comes back unchanged.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col10() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col10' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col11() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col11Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col11' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col12() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col12' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col13() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col13' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col13Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter does not validate length or content. Any String is accepted and stored in the
        ''' column as given.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col14() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col14Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col14' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col15() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col15Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col15' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col16() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col16Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col16' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col16Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Inside a BeginEdit on the row, this getter returns the proposed value being edited,
        ''' because the indexer's default version during an edit is Proposed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col17() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col17Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col17' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col18() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col18Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col18' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col19() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col19Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col19' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col19Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If the cached Col20Column field were Nothing, as after InitVars on a table without that
        ''' column name, the indexer call would fail before the cast. The catch would then not
        ''' apply, and no StrongTypingException would be raised.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col20() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col20Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col20' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col20Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col21() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col21Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col21' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col21Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col22() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col22Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col22' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col22Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col23() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col23Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col23' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col23Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col24() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col24Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col24' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col24Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col25() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col25Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col25' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col25Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Inside a RowChanged handler for an Add, this returns the value already stored, because
        ''' the changed event fires after the row has entered the table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col26() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col26Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col26' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col26Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col27() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col27Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col27' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col27Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col28() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col28Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col28' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col28Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col29() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col29Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col29' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col29Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col30() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col30Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col30' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col30Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col31() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col31Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col31' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col31Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last of the typed properties. Col32 sits at index 31 of ItemArray and receives the final
        ''' argument of AddForListReportRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Col32() As String
            Get
                Try 
                    Return CType(Me(Me.tableForListReport.Col32Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Col32' in table 'ForListReport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableForListReport.Col32Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNull checks the value by column object and returns True only for DBNull, so an empty
        ''' string counts as a value and the Col1 getter returns it without throwing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol1Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col1Column)
        End Function
        
        ''' <summary>
        ''' Stores DBNull directly. InitClass leaves AllowDBNull at its default for every column, so
        ''' this call is accepted, and it raises the same change events as any other assignment.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol1Null()
            Me(Me.tableForListReport.Col1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol2Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol2Null()
            Me(Me.tableForListReport.Col2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol3Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol3Null()
            Me(Me.tableForListReport.Col3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol4Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol4Null()
            Me(Me.tableForListReport.Col4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol5Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col5Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol5Null()
            Me(Me.tableForListReport.Col5Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol6Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col6Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol6Null()
            Me(Me.tableForListReport.Col6Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol7Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col7Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol7Null()
            Me(Me.tableForListReport.Col7Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol8Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col8Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol8Null()
            Me(Me.tableForListReport.Col8Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol9Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col9Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol9Null()
            Me(Me.tableForListReport.Col9Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol10Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col10Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol10Null()
            Me(Me.tableForListReport.Col10Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol11Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col11Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol11Null()
            Me(Me.tableForListReport.Col11Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol12Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol12Null()
            Me(Me.tableForListReport.Col12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol13Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol13Null()
            Me(Me.tableForListReport.Col13Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Call this before reading Col14 on rows that may have been filled from XML, where an
        ''' omitted element leaves the column as DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol14Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol14Null()
            Me(Me.tableForListReport.Col14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol15Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col15Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol15Null()
            Me(Me.tableForListReport.Col15Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol16Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol16Null()
            Me(Me.tableForListReport.Col16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol17Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col17Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol17Null()
            Me(Me.tableForListReport.Col17Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol18Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col18Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol18Null()
            Me(Me.tableForListReport.Col18Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol19Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col19Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol19Null()
            Me(Me.tableForListReport.Col19Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol20Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col20Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol20Null()
            Me(Me.tableForListReport.Col20Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol21Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col21Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol21Null()
            Me(Me.tableForListReport.Col21Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol22Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col22Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol22Null()
            Me(Me.tableForListReport.Col22Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol23Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col23Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol23Null()
            Me(Me.tableForListReport.Col23Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol24Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col24Column)
        End Function
        
        ''' <summary>
        ''' Like every SetColNull method, this writes through the same indexer as the setter, so
        ''' inside BeginEdit the DBNull stays proposed until EndEdit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol24Null()
            Me(Me.tableForListReport.Col24Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol25Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col25Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol25Null()
            Me(Me.tableForListReport.Col25Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol26Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col26Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol26Null()
            Me(Me.tableForListReport.Col26Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol27Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col27Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol27Null()
            Me(Me.tableForListReport.Col27Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol28Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col28Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol28Null()
            Me(Me.tableForListReport.Col28Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol29Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col29Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol29Null()
            Me(Me.tableForListReport.Col29Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol30Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col30Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol30Null()
            Me(Me.tableForListReport.Col30Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol31Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col31Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol31Null()
            Me(Me.tableForListReport.Col31Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Checking this first avoids the StrongTypingException from the Col32 getter.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCol32Null() As Boolean
            Return Me.IsNull(Me.tableForListReport.Col32Column)
        End Function
        
        ''' <summary>
        ''' Last of the thirty-two null setters. After it runs, IsCol32Null returns True and reading
        ''' Col32 throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCol32Null()
            Me(Me.tableForListReport.Col32Column) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class ForListReportRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The typed row the event concerns, taken from the base event arguments by a cast in the
        ''' table's On overrides.
        ''' </summary>
        Private eventRow As ForListReportRow
        
        ''' <summary>
        ''' The DataRowAction from the base event, for example Add, Change or Delete, passed through
        ''' unchanged.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Stores both values as given. The table's overrides create a new instance for each event
        ''' they raise.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ForListReportRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' The same row object the table holds, not a copy, so changes made to it inside a handler
        ''' affect the table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ForListReportRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' Lets handlers tell apart, for example, an Add raised by AddForListReportRow from a
        ''' Change raised by a property setter.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
