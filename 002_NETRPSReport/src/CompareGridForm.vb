''' <summary>
''' Loads comparison results from an XML file into a DataSet when the form is built and binds the
''' default view of its first table to the grid. Clicking the print button copies the bound rows
''' into an SFlexArray, with a header row of column names, and passes that array as an Object to
''' StartCompareReport on a new clsReporter. FillvsFlexArray reads the row values through the grid's
''' data source and the column names from tempdata, so both must refer to the same table.
''' </summary>
Public Class CompareGridForm

    Private tempdata As DataSet
    Private m_Reports As NET_RpsTLB.IReports = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        tempdata = New DataSet
        tempdata.ReadXml("E:\tp\Reference\PanelReports_Designer\PanelReports\XMLCompareResults.xml")
        ' The grid is bound to a DataView, so later code reaches the underlying table through the
        ' late-bound DataSource.Table.
        DataGridCompareResults.DataSource = tempdata.Tables(0).DefaultView

    End Sub

    Private Sub BtnPrintResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrintResults.Click
        ' Stopping here on an empty table means no report is started for a header-only array.
        If DataGridCompareResults.DataSource.Table.Rows.Count = 0 Then
            MessageBox.Show("No records to print!")
            Exit Sub
        End If
        m_Reports = New clsReporter
        Dim saValues As SFlexArray
        Dim vArray As New Object
        saValues = FillvsFlexArray()
        ' The array is passed as a plain Object because StartCompareReport takes it in that form.
        vArray = saValues
        m_Reports.StartCompareReport(vArray)
    End Sub

    Private Function FillvsFlexArray() As SFlexArray
        ' Local variable declarations --------------------------------------
        Dim iCol As Integer
        Dim iRow As Integer
        Dim nRows As Integer
        Dim nCols As Integer
        Dim bm As BindingManagerBase
        Dim rsSav As SFlexArray
        Dim rows As DataRow
        Dim cData As Object

        Try
            ' Determine rows and lines.
            nRows = DataGridCompareResults.DataSource.Table.Rows.Count
            nCols = DataGridCompareResults.DataSource.Table.Columns.Count

            ' One extra row holds the column headers at index 0, so 3 data rows give an array of 4
            ' rows.
            nRows = nRows + 1

            ' Create the SF Array.
            rsSav = New SFlexArray(nRows, nCols)
            iRow = 2
            For iCol = 0 To nCols - 1
                rsSav.TextMatrix(0, iCol) = tempdata.Tables(0).Columns(iCol).ToString
                rsSav.ColWidth(iCol) = 100
                rsSav.Width = rsSav.Width + 100
            Next iCol

            ' The binding manager walks rows in the order the bound view presents them.
            bm = DataGridCompareResults.BindingContext(DataGridCompareResults.DataSource, DataGridCompareResults.DataMember)

            'with the binding manager, loop through the matching datatable rows
            For iRow = 1 To nRows - 1
                ' Position is zero-based while data rows in the array start at 1, so grid row 0
                ' goes to array row 1.
                bm.Position = iRow - 1
                rows = bm.Current.Row
                ' Width is reset for each row and grows by 100 per column, so it ends as nCols
                ' times 100, for example 400 for 4 columns.
                rsSav.Width = 0

                For iCol = 0 To nCols - 1
                    cData = rows.Item(iCol)
                    rsSav.TextMatrix(iRow, iCol) = cData.ToString
                    rsSav.ColWidth(iCol) = 100
                    rsSav.Width = rsSav.Width + 100
                Next
            Next
            Return rsSav
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Function

End Class
