''' <summary>
''' Holds a string grid with per-column widths; New(2, 3) sizes arrays with inclusive bounds, giving
''' 3 by 4 cells.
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
