''' <summary>
''' The panel details of the panel report (the parameter and the account's fields) as a typed
''' table.
''' </summary>
Public Class PanelDetails
    Inherits DataSet

    Public Class PanelDetailsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("PanelDetails")
            For Each sColumn As String In New String() {"Parameter", "Account Name", "Account Number", "Contact", "Address", "Voice Phone", "Data Phone", "Panel"}
                Columns.Add(sColumn, GetType(String))
            Next
        End Sub

        Public Function NewPanelDetailsRow() As PanelDetailsRow
            Return CType(NewRow(), PanelDetailsRow)
        End Function

        Public Sub AddPanelDetailsRow(ByVal row As PanelDetailsRow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PanelDetailsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PanelDetailsRow)
        End Function
    End Class

    Public Class PanelDetailsRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
