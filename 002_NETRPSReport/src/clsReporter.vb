' Launches reports for a COM client through the IReports entry points, using a panel GUID the
' client sets beforehand. Most Start methods set the shared compare-report flag, load account data
' for that GUID into the global gAcctInfo, and then hand off to a display routine or viewer form.
' A nonzero result is raised as a numbered error. The shared handler records it through gErrObj,
' shows it, logs it and clears it, and the method then returns that error number instead of 0.
' Construction initialises application globals, and a shared instance counter ensures only the
' last finalised instance runs Shutdown.
Imports NET_RpsTLB
Imports NET_PEGDLL
Imports NET_MultiString
Imports NET_ErrorObject
Imports DBObjCls
Imports System.Runtime.InteropServices

''' <summary>
''' The ProgId is the name COM clients use to create this class, clsReporter_NET.clsReporter.
''' </summary>
<ProgId("clsReporter_NET.clsReporter")> Public Class clsReporter
    Inherits IReports

    Private Const mcMODULE_NAME As String = "clsReporter"

    ' ****************************************************************************
    ' Callback temporary storage
    Private mPanelID As Short ' temporary storage for panel ID
    ''' <summary>
    ''' Read by GetAccountInfo in the account note, compare and panel reports, so the client must
    ''' set PanelGUID before calling those.
    ''' </summary>
    Private msPanelGUID As String ' Temporary storage for panel GUID
    ''' <summary>
    ''' Shared by all instances. New increments it and Finalize decrements it, so the globals are
    ''' torn down once, not per instance.
    ''' </summary>
    Private Shared mnInstanceCount As Integer ' number of live reporter instances

    Public Overrides Sub CallBack(ByRef roObj As Object)
        ' Stored in a global shared by every instance, not per reporter; Shutdown releases it.
        goClientCallback = roObj
    End Sub

#Region "IReports Interface"

    ' ****************************************************************************
    '' PanelGUID property
    ' ****************************************************************************
    Public Overrides Property PanelGUID() As String
        Get
            PanelGUID = msPanelGUID
        End Get
        Set(ByVal Value As String)
            msPanelGUID = Value
        End Set
    End Property
    ' ****************************************************************************
    ' '' PanelID property
    ' ****************************************************************************
    Public Property PanelID() As Short
        Get
            PanelID = mPanelID
        End Get
        Set(ByVal Value As Short)
            mPanelID = Value
        End Set
    End Property
#End Region

    ' ****************************************************************************
    ' Class initialize
    ' ****************************************************************************
    Private Sub Class_Initialize_Renamed()

        On Error GoTo ErrHandler

        Dim nError As Integer

        nError = InitApplicationVariables()
        ' Turns a nonzero status into error vbObjectError + 6001 so it goes through the handler.
        ' The constructor itself never throws, because the handler resumes at ExitHere.
        If (nError <> 0) Then Err.Raise(vbObjectError + 6001)

ExitHere:
        On Error Resume Next

        Exit Sub

ErrHandler:
        With gErrObj
            ' Records the error number, current date and time, module name, routine name and
            ' warning level. The next steps display and log it, then Clear empties the object so
            ' the next error starts fresh.
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "Class_Initialize()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        ' Clears the error state and leaves through the normal exit path.
        Resume ExitHere

    End Sub

    Public Sub New()
        ' Counted before initialisation runs, so an instance whose initialisation failed is still
        ' counted and later decremented.
        System.Threading.Interlocked.Increment(mnInstanceCount)
        Class_Initialize_Renamed()
    End Sub

    ' ****************************************************************************
    ' Class terminate
    ' ****************************************************************************
    Private Sub Class_Terminate_Renamed()

        On Error GoTo ErrHandler

        Dim nError As Integer

        nError = Shutdown()
        If (nError <> 0) Then Err.Raise(vbObjectError + 6002)

ExitHere:
        On Error Resume Next

        Exit Sub

ErrHandler:
        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "Class_Terminate()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere

    End Sub
    ''' <summary>
    ''' Finalisation of the last live instance runs Shutdown, which releases the module-level
    ''' gErrObj, gDbObj, PEG and goClientCallback.
    ''' </summary>
    Protected Overrides Sub Finalize()
        ' Decrement returns the new value. With two instances alive, the first finalisation takes
        ' the count from 2 to 1 and does nothing, and the second takes it from 1 to 0 and runs
        ' teardown.
        If System.Threading.Interlocked.Decrement(mnInstanceCount) = 0 Then Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

#Region "IReports Interface Methods"
    ' ****************************************************************************
    'Start the account Note Report
    ' ****************************************************************************
    Public Overrides Function StartAccountNoteReport() As Object

        On Error GoTo ErrHandler

        Dim nReturn As Integer

        ' Defaults the result to 0 as a Short. The handler overwrites it with Err.Number, so
        ' callers see 0 for success and the error number otherwise.
        StartAccountNoteReport = CShort(0)
        'Get account information object
        gAcctInfo = New clsAccountInfo
        'Set comapre report flag to false
        gComapareReport = False
        ' A fresh account object is loaded for the current panel GUID before the report runs; a
        ' nonzero status is raised as 6003.
        nReturn = gAcctInfo.GetAccountInfo(msPanelGUID)
        If nReturn <> 0 Then
            Err.Raise(vbObjectError + 6003)
        End If
        ' Call the report
        nReturn = DisplayNoteReport(2)
        ' A failed note display is reported as 6102, which separates it from the system note
        ' failure code 6101.
        If nReturn <> 0 Then Err.Raise(vbObjectError + 6102)

ExitHere:
        On Error Resume Next
        Exit Function

ErrHandler:
        StartAccountNoteReport = Err.Number

        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "StartAccountNoteReport", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere

    End Function

    ' ****************************************************************************
    'Start the comapre report
    ' ****************************************************************************
    Public Overrides Function StartCompareReport(ByVal voGrid As Object) As Object
        Dim nReturn As Integer
        On Error GoTo ErrHandler

        ' Get Account Information for all reports
        gAcctInfo = New clsAccountInfo
        ' Account data is loaded before the compare flag is set, so a load failure never leaves
        ' the flag True.
        nReturn = gAcctInfo.GetAccountInfo(msPanelGUID)
        If nReturn <> 0 Then
            Err.Raise(vbObjectError + 6003)
        End If
        'Set comapre report flag 
        gComapareReport = True

        On Error GoTo ErrHandler

        StartCompareReport = CShort(0)

        'call the report
        nReturn = DisplayCompareReport(voGrid)
        If nReturn <> 0 Then Err.Raise(vbObjectError + 6103)

ExitHere:
        'reset compare report flag 
        gComapareReport = False

        On Error Resume Next
        Exit Function

ErrHandler:
        StartCompareReport = Err.Number

        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "IReports_StartCompareReport()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere

    End Function
    ' ****************************************************************************
    'Start the list report
    ' ****************************************************************************
    Public Overrides Function StartListReport(ByVal voGrid As Object, ByVal sListName As String) As Object
        Dim nReturn As Integer

        On Error GoTo ErrHandler

        StartListReport = CShort(0)
        'Set comapre report flag to false
        gComapareReport = False

        ' This report does not load account data; the grid and list name go straight to
        ' DisplayListReport, and a failure is raised as 6104.
        Dim oGrid As Object = voGrid
        nReturn = DisplayListReport(oGrid, sListName)
        If nReturn <> 0 Then Err.Raise(vbObjectError + 6104)

ExitHere:
        On Error Resume Next
        ' Releases the local grid reference on every exit path.
        oGrid = Nothing
        Exit Function

ErrHandler:
        StartListReport = Err.Number

        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "IReports_StartListReport()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere

    End Function

    ' ****************************************************************************
    'Start the panel report
    ' ****************************************************************************
    Public Overrides Function StartPanelReport() As Object

        Dim nReturn As Integer

        On Error GoTo ErrHandler

        StartPanelReport = CShort(0)
        'Set comapre report flag to false
        gComapareReport = False
        gAcctInfo = New clsAccountInfo
        nReturn = gAcctInfo.GetAccountInfo(msPanelGUID)
        ' Account data must load before the viewer opens, since a failure here skips the dialog
        ' entirely.
        If nReturn <> 0 Then Err.Raise(vbObjectError + 6003)

        Dim frmViewer As New Viewer ' Viewer with Trouble Shoot Report included
        With frmViewer
            ' ShowDialog blocks until the user closes the viewer, so the method returns only after
            ' the report is dismissed.
            .ShowDialog()
        End With

ExitHere:
        On Error Resume Next
        ' If an error occurred before the viewer was created, frmViewer is Nothing. The Resume
        ' Next above then suppresses the resulting exception.
        frmViewer.Dispose()
        Exit Function

ErrHandler:
        StartPanelReport = Err.Number

        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "IReports_StartPanelReport", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere
        Resume

    End Function

    ' ****************************************************************************
    'Start the system Note Report
    ' ****************************************************************************
    Public Overrides Function StartSystemNoteReport() As Object
        Dim nReturn As Integer

        On Error GoTo ErrHandler

        StartSystemNoteReport = CShort(0)
        ' 3.25
        gComapareReport = False
        ' A new account object is created but GetAccountInfo is not called, so this report does
        ' not depend on PanelGUID.
        gAcctInfo = New clsAccountInfo

        ' 3.25
        nReturn = DisplayNoteReport(3)
        ' A failed system note display is reported as 6101.
        If nReturn <> 0 Then Err.Raise(vbObjectError + 6101)

ExitHere:
        On Error Resume Next
        Exit Function

ErrHandler:

        StartSystemNoteReport = Err.Number

        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "StartSystemNoteReport", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere

    End Function
#End Region


    ' ****************************************************************************
    '' Shutdown all class objects (also called by application unload in modGlobals
    ' ****************************************************************************
    Public Function Shutdown() As Integer

        Shutdown = 0

        ' Destroy global used objects
        On Error Resume Next ' to keep teardown going

        ' Destroy public final application objects and class
        gErrObj = Nothing

        ' destroy comdb object
        gDbObj = Nothing

        ' free Las pulge de win32 dll library
        PEG.Destroy()
        ' Destroy is called on the library object before its reference is dropped, so it can free
        ' its own resources first.
        PEG = Nothing

        ' Destroy variables for passing data back to the client
        goClientCallback = Nothing

ExitHere:
        On Error Resume Next

        Dim frmReport As System.Windows.Forms.Form = Nothing

        Exit Function

ErrHandler:

        Shutdown = Err.Number

        With gErrObj
            .Add(Err.Number.ToString(), , , , Today, TimeOfDay, , mcMODULE_NAME, "Shutdown()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
            .Clear()
        End With
        Resume ExitHere
    End Function

    Public Overrides Function StartPRSCheckReport(ByVal lblPanel As String) As Object
        ' Always returns -1 without producing a report. Under the 0-for-success convention of the
        ' other Start methods, callers read this as a failure.
        Return -1
    End Function


End Class
