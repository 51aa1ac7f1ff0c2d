' Stand-in for DAO, the Jet database engine: DBEngine opens a database file, here a SQLite file
' through Mono's Mono.Data.Sqlite, and a recordset holds the rows of a query. Errors carry DAO's
' numbers (3021 no current record, 3024 no such file).
Imports System.Data
Imports System.IO
Imports Mono.Data.Sqlite

Namespace DAO

    Public Interface Database
        Sub Close()
    End Interface

    Public Interface Recordset
        ReadOnly Property EOF() As Boolean
        ReadOnly Property RecordCount() As Integer
        ReadOnly Property Fields() As Fields
        Sub Close()
        Sub MoveFirst()
        Sub MoveNext()
        Sub MoveLast(Optional ByVal Options As Integer = 0)
    End Interface

    Public Interface Fields
        Default ReadOnly Property Item(ByVal Index As Object) As Field
    End Interface

    Public Interface Field
        ReadOnly Property Value() As Object
    End Interface

    Public Class DBEngine
        ''' <summary>Opens a database file (a path with \ or / separators).</summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = False, Optional ByVal [ReadOnly] As Object = False) As Database
            Name = Name.Replace("\"c, Path.DirectorySeparatorChar)
            If Not File.Exists(Name) Then Err.Raise(3024, "DAO.DBEngine", "Could not find file '" & Name & "'.")
            Dim connection As New SqliteConnection("Data Source=" & Name & ";Version=3" & If(CBool([ReadOnly]), ";Read Only=True", ""))
            connection.Open()
            Return New SqliteDatabase(connection)
        End Function
    End Class

    Friend Class SqliteDatabase
        Implements Database

        Private ReadOnly mConnection As SqliteConnection

        Public Sub New(ByVal connection As SqliteConnection)
            mConnection = connection
        End Sub

        Public Function Query(ByVal sql As String) As DataTable
            Dim table As New DataTable()
            Using adapter As New SqliteDataAdapter(sql, mConnection)
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Public Sub Close() Implements Database.Close
            mConnection.Close()
        End Sub
    End Class

    ''' <summary>The rows of a query, read forward from the first.</summary>
    Friend Class TableRecordset
        Implements Recordset, Fields

        Private ReadOnly mTable As DataTable
        Private mRow As Integer

        Public Sub New(ByVal table As DataTable)
            mTable = table
        End Sub

        Public ReadOnly Property EOF() As Boolean Implements Recordset.EOF
            Get
                Return mRow >= mTable.Rows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount() As Integer Implements Recordset.RecordCount
            Get
                Return mTable.Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields() As Fields Implements Recordset.Fields
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The field, by name or position, of the current row.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field Implements Fields.Item
            Get
                If EOF Then Err.Raise(3021, "DAO.Fields", "No current record.")
                Return New FieldValue(mTable.Rows(mRow)(If(TypeOf Index Is String, mTable.Columns(CStr(Index)).Ordinal, CInt(Index))))
            End Get
        End Property

        Public Sub Close() Implements Recordset.Close
            mTable.Clear()
        End Sub

        Public Sub MoveFirst() Implements Recordset.MoveFirst
            If mTable.Rows.Count = 0 Then Err.Raise(3021, "DAO.Recordset", "No current record.")
            mRow = 0
        End Sub

        Public Sub MoveNext() Implements Recordset.MoveNext
            If EOF Then Err.Raise(3021, "DAO.Recordset", "No current record.")
            mRow += 1
        End Sub

        Public Sub MoveLast(Optional ByVal Options As Integer = 0) Implements Recordset.MoveLast
            If mTable.Rows.Count = 0 Then Err.Raise(3021, "DAO.Recordset", "No current record.")
            mRow = mTable.Rows.Count - 1
        End Sub
    End Class

    Friend Class FieldValue
        Implements Field

        Private ReadOnly mValue As Object

        Public Sub New(ByVal value As Object)
            mValue = value
        End Sub

        Public ReadOnly Property Value() As Object Implements Field.Value
            Get
                Return mValue
            End Get
        End Property
    End Class

End Namespace
