' Each new instance runs the base constructor, then Class_Initialize_Renamed.
Partial Friend Class clsMaster

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class
