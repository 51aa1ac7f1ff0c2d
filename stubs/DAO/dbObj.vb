' Stand-in for dbObj (DBObjCls), the program's database helper: opens recordsets on a DAO
' database.
Namespace dbObj

    Public Class clsDListClass
        ''' <summary>Runs the query on the database and hands back its rows as a recordset; 0, or
        ''' the error number.</summary>
        Public Function CreateDynaWise(ByVal db As DAO.Database, ByRef rs As DAO.Recordset, ByVal sSQL As String, ByVal iType As Integer, ByVal sCaller As String, ByVal iOptions As Integer) As Integer
            Try
                rs = New DAO.TableRecordset(CType(db, DAO.SqliteDatabase).Query(sSQL))
                Return 0
            Catch ex As Exception
                Return Err.Number
            End Try
        End Function
    End Class

End Namespace
