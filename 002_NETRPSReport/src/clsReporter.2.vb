' Gives COM clients a reporter object under a fixed ProgId and implements the IReports base
' members. A client first hands over its callback object, and can set or read a panel GUID and a
' panel ID. Starting a check report just returns -1.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

<ProgId("clsReporter_NET.clsReporter")> Public Partial Class clsReporter
	Inherits NET_RpsTLB.IReports
	'=========================================================================================================
	'Class-specific constants
	'=========================================================================================================
	
	'=========================================================================================================
	'Form variables
	'=========================================================================================================
	
    ''  Summary of CallBack:
    ''<summary>   Dim VbObject
    ''   Dim NetObject System.__ComObject
    ''    'Call the function CallBack(ByRefVbObject)
    ''iReports.CallBack(VbObject)

    Public Overrides Sub CallBack(ByRef roObj As Object)
        ' Keeps a reference to the caller's object and does not change the ByRef argument.
        goClientCallback = roObj
    End Sub

    Public Overrides Property PanelGUID() As String
        Get
            PanelGUID = msPanelGUID
        End Get
        Set(ByVal Value As String)
            msPanelGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is not an override, so callers can reach it only through clsReporter, not
    ''' through IReports.
    ''' </summary>
    Public Property PanelID() As Short
        Get
            PanelID = mPanelID
        End Get
        Set(ByVal Value As Short)
            mPanelID = Value
        End Set
    End Property

    Public Sub New()
        ' Runs the shared setup once for each new instance, before any member is called.
        Class_Initialize_Renamed()
    End Sub

    Public Overrides Function StartPRSCheckReport(ByVal lblPanel As String) As Object
        ' Returns -1 whatever lblPanel holds, and starts no report.
        StartPRSCheckReport = -1
    End Function

End Class
