''' <summary>
''' Holds a master entry's numeric identifiers and list position together with a collection of its
''' sub-reports, which the constructor creates so callers can add to it right after New.
''' </summary>
Friend Class clsMaster

    ' Module Name
    Private Const mcMODULE_NAME As String = "clsMaster"

    ' Public variables for this class
    Public mlMaster_ID As Integer
    Public mlListIndex As Integer
    Public mlListText_ID As Integer
    Public mlTitleText_ID As Integer

    ' Public collection
    Public mcolSubReports As Collection

    ''' <summary>
    ''' Runs from New; any error goes to gErrObj and the object is still returned, possibly with
    ''' mcolSubReports left as Nothing.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error GoTo ErrorHandler

        ' Create collection
        mcolSubReports = New Collection

ExitHandler:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ' Records, shows, logs and clears the error in that order, then resumes at ExitHandler.
        With gErrObj
            .Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "Class_Initialize()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHandler

    End Sub
	
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

    Private Sub Class_Terminate_Renamed()
        On Error GoTo ErrorHandler

        ' Releases this object's reference to the sub-report collection.
        mcolSubReports = Nothing

ExitHandler:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        With gErrObj
            .Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "Class_Terminate()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHandler
    End Sub
End Class
