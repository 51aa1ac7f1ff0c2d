' Loads compare results from an XML file into a data grid, and on request converts the grid's rows
' into an SFlexArray passed to a reporter object. SFlexArray holds a text matrix with column
' headers in row 0 and one record per following row, along with per-column widths and a total
' width. FillvsFlexArray reads each record through the grid's binding manager so rows come in the
' grid's current view order.
Option Strict Off
Option Explicit On 
''' <summary>
''' ReDim uses upper bounds, so New(4, 5) gives ColWidth indexes 0 to 5 and TextMatrix rows 0 to 4
''' by columns 0 to 5.
''' </summary>
Friend Structure SFlexArray
    Public Rows As Integer
    Public Cols As Integer
    Public Width As Integer
    Public ColWidth() As Integer
    Public TextMatrix(,) As String
    Public Sub New(ByVal i As Integer, ByVal j As Integer)
        ReDim ColWidth(j)
        ReDim TextMatrix(i, j)
        Width = 0
        Rows = i
        Cols = j
    End Sub
End Structure

Public Class CompareGridForm
    Inherits Form
    Private tempdata As DataSet

    Private m_Reports As NET_RpsTLB.IReports = Nothing


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        tempdata = New DataSet
        ' The first table in the XML becomes the grid's source through its default view.
        tempdata.ReadXml("E:\tp\Reference\PanelReports_Designer\PanelReports\XMLCompareResults.xml")
        Me.DataGridCompareResults.DataSource = tempdata.Tables(0).DefaultView

    End Sub

    Private Sub BtnPrintResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrintResults.Click
        'display the earlier grid with compared results when printed

        Dim msg As String

        ' An empty result set shows a message and builds no report.
        If Me.DataGridCompareResults.DataSource.Table.Rows.Count = 0 Then
            msg = "No records to print!"
            MessageBox.Show(msg)

        Else
            m_Reports = New clsReporter
            Dim Result As SFlexArray
            Result = FillvsFlexArray()

            Dim obj As New Object
            ' Assigning the structure to an Object boxes it, which is what StartCompareReport
            ' receives.
            obj = Result
            m_Reports.StartCompareReport([obj])


        End If

    End Sub
    Private Function FillvsFlexArray() As SFlexArray
        Try
            Dim rowcount As Integer
            Dim colcount As Integer
            rowcount = Me.DataGridCompareResults.DataSource.Table.Rows.Count
            colcount = Me.DataGridCompareResults.DataSource.Table.Columns.Count
            ' One extra row is reserved for the header row; with 3 records rowcount becomes 4,
            ' with headers in row 0 and records in rows 1 to 3.
            rowcount += 1
            Dim returnresults As New SFlexArray(rowcount, colcount)
            Dim i, j As Integer
            Dim rowct As Integer
            rowct = 2
            'first fill all the column headers 
            For i = 0 To colcount - 1
                returnresults.TextMatrix(0, i) = tempdata.Tables(0).Columns(i).ToString
                returnresults.ColWidth(i) = 100
                returnresults.Width += 100
            Next

            Dim objBindingManager As BindingManagerBase
            'set each row of vs flex grid corresp to each row of data set
            objBindingManager = Me.DataGridCompareResults.BindingContext(Me.DataGridCompareResults.DataSource, Me.DataGridCompareResults.DataMember)
            Dim prow As System.Data.DataRow
            For i = 1 To rowcount - 1
                ' Setting Position moves the binding manager to record i - 1, and Current then
                ' gives the row view for that record.
                objBindingManager.Position = i - 1
                prow = objBindingManager.Current.Row
                ' Width is reset on each record, so after the loops it equals 100 times the column
                ' count.
                returnresults.Width = 0
                For j = 0 To colcount - 1
                    Dim objt As Object
                    objt = prow.Item(j)
                    returnresults.TextMatrix(i, j) = objt.ToString
                    returnresults.ColWidth(j) = 100
                    returnresults.Width += 100
                Next
            Next

            Return returnresults
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
End Class
