' Declares the COM interfaces through which the report code reaches a DAO database, its table
' definitions, and the fields of a recordset. Each interface carries a GUID and a TypeIdentifier,
' so the runtime treats it as equivalent to the COM type with the same GUID. Only the members
' declared here can be called through these types, and each call is routed by its DispId.
Imports NET_RPSReport
Namespace Global.DAO
    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.GuidAttribute("00000053-0000-0010-8000-00AA006D2EA4")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface Fields
        Inherits _DynaCollection

        ''' <summary>
        ''' DispId 0 makes Item the default member, so fields(x) works directly; the index is an
        ''' Object so it can be a name or a position.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(0)> _
        Default ReadOnly Property Item(ByVal Index As Object) As Field

    End Interface

    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.GuidAttribute("00000031-0000-0010-8000-00AA006D2EA4")> _
    <System.Reflection.DefaultMember("Fields")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface Recordset
        Inherits _DAO

        ''' <summary>
        ''' Loops reading rows check EOF after each MoveNext to know when to stop.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(105)> _
        ReadOnly Property EOF() As Boolean
        <System.Runtime.InteropServices.DispIdAttribute(116)> _
        ReadOnly Property RecordCount() As Integer
        <System.Runtime.InteropServices.DispIdAttribute(0)> _
        ReadOnly Property Fields() As Fields

        <System.Runtime.InteropServices.DispIdAttribute(133)> _
        Sub Close()
        <System.Runtime.InteropServices.DispIdAttribute(141)> _
        Sub MoveFirst()
        <System.Runtime.InteropServices.DispIdAttribute(143)> _
        Sub MoveNext()
        ''' <summary>
        ''' When Options is omitted, 0 is passed.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(169)> _
        Sub MoveLast(Optional ByVal Options As Integer = 0)

    End Interface

    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.GuidAttribute("00000071-0000-0010-8000-00AA006D2EA4")> _
    <System.Reflection.DefaultMember("TableDefs")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface Database
        Inherits _DAO

        <System.Runtime.InteropServices.DispIdAttribute(0)> _
        ReadOnly Property TableDefs() As TableDefs
        <System.Runtime.InteropServices.DispIdAttribute(1610809358)> _
        Sub Close()

    End Interface

    <System.Runtime.InteropServices.ComImport()> _
    <System.Runtime.InteropServices.GuidAttribute("0000004B-0000-0010-8000-00AA006D2EA4")> _
    <System.Runtime.InteropServices.TypeIdentifier()> _
    Public Interface TableDefs
        Inherits _DynaCollection

        ''' <summary>
        ''' As with Fields, DispId 0 makes tableDefs(x) call Item.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(0)> _
        Default ReadOnly Property Item(ByVal Index As Object) As TableDef

    End Interface

End Namespace
