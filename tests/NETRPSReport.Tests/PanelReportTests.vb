Imports CrystalDecisions.Windows.Forms
Imports NET_RPSReport

' The panel report as the main program runs it (ReportHost): the panel set, StartPanelReport
' showing the modal viewer.
Public Class PanelReportTests
    Private Const PANEL As String = "A1B2C3D4-0000-4000-8000-000000006412"

    Private Shared Function RunPanelReport(ByVal panelGuid As String, ByVal callback As HostCallback, ByVal ParamArray steps() As Func(Of Boolean)) As Object
        reporter.PanelGUID = panelGuid
        Return RunReport(Function() reporter.StartPanelReport(), callback, steps)
    End Function

    Private Shared Function Reports() As ListBox
        Return Find(Of ListBox)(Shown(Of Viewer)())
    End Function

    Private Shared Function ReportViewer() As CrystalReportViewer
        Return Find(Of CrystalReportViewer)(Shown(Of Viewer)())
    End Function

    Private Shared Function Status(ByVal panel As Integer) As String
        Return CType(ReportViewer().Controls(5), StatusBar).Panels(panel).Text
    End Function

    Private Shared Function Toolbar() As ToolStrip
        Return Find(Of ToolStrip)(Find(Of ToolbarControl)(Shown(Of Viewer)()))
    End Function

    Private Shared Sub Click(ByVal tag As String)
        ClickTool(Shown(Of Viewer)(), tag)
    End Sub

    Private Shared Function Loaded() As Boolean
        Return Shown(Of Viewer)() IsNot Nothing AndAlso ReportViewer().Visible
    End Function

    Private Shared Function Showing(ByVal text As String) As Boolean
        Return ReportHost.Showing(Shown(Of Viewer)(), text)
    End Function

    <Fact>
    Public Sub PanelReport_ListsTheMasterReportsAndShowsTheChosenOnePageByPage()
        Dim callback As New HostCallback
        Dim result As Object = RunPanelReport(PANEL, callback,
            Function() Loaded(),
            Function()
                Assert.Equal({"Account Setup & Info Reports", "Zone Points Reports", "User Passcodes", "Output Functions", "Secure User Passcodes"},
                             Reports().Items.Cast(Of String)())
                Assert.True(Showing("North Alarm Service"))
                Later(Sub() Reports().SelectedIndex = 3)
                Return True
            End Function,
            Function()
                Assert.Equal("Total Pages: 3", Status(1))
                Click("BtnNext")
                Assert.Equal("Current Page No.: 2", Status(0))
                Click("BtnLast")
                Assert.Equal("Current Page No.: 3", Status(0))
                Click("BtnPrevious")
                Click("BtnFirst")
                Assert.Equal("Current Page No.: 1", Status(0))
                Later(Sub() Click("BtnGoto"))
                Return True
            End Function,
            Function()
                Dim dialog As GOTOPage = Shown(Of GOTOPage)()
                If dialog Is Nothing Then Return False
                Find(Of TextBox)(dialog).Text = "9"
                dialog.AcceptButton.PerformClick()
                Return True
            End Function,
            Function()
                If Shown(Of GOTOPage)() IsNot Nothing Then Return False
                Assert.Equal("Current Page No.: 3", Status(0))
                Dim zoom As ToolStripDropDownButton = Toolbar().Items.OfType(Of ToolStripDropDownButton)().Single()
                zoom.DropDownItems.Cast(Of ToolStripItem)().First(Function(item) item.Text = "200%").PerformClick()
                Assert.Equal("Zoom Factor: 200%", Status(2))
                Click("BtnFirst")
                Later(Sub() Click("BtnSearch"))
                Return True
            End Function,
            Function()
                Dim dialog As SearchText = Shown(Of SearchText)()
                If dialog Is Nothing Then Return False
                Find(Of TextBox)(dialog).Text = "Line Speed"
                dialog.AcceptButton.PerformClick()
                dialog.Close()
                Return True
            End Function,
            Function()
                If Shown(Of SearchText)() IsNot Nothing Then Return False
                Assert.Equal("Current Page No.: 2", Status(0))
                Shown(Of Viewer)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        Assert.Equal({"33 'Harbor Street Bakery - Account Setup & Info Reports' viewed", "33 'Harbor Street Bakery - Output Functions' viewed"}, callback.Calls)
    End Sub

    <Fact>
    Public Sub PanelReport_ShowsEachSubReportOfTheMasterInTheLayoutOfItsFirstRow()
        Dim result As Object = RunPanelReport(PANEL, New HostCallback,
            Function() Loaded(),
            Function()
                Later(Sub() Reports().SelectedIndex = 1)
                Return True
            End Function,
            Function()
                ' The points (a pivoted page: points down, parameters across, choices by name)
                ' and the zone/point notes (a special case) in the points' five-column layout.
                Assert.True(Showing("Point Text"))
                Assert.True(Showing("Delay       2     45"))
                Assert.True(Showing("Garage door contact replaced in May."))
                Later(Sub() Reports().SelectedIndex = 2)
                Return True
            End Function,
            Function()
                ' The passcode report, and its secure copy with the passcodes masked.
                Assert.True(Showing("Anna       5678"))
                Later(Sub() Reports().SelectedIndex = 4)
                Return True
            End Function,
            Function()
                Assert.True(Showing("Secure Passcodes"))
                Assert.True(Showing("Anna       ****"))
                Assert.False(Showing("5678"))
                Shown(Of Viewer)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
    End Sub

    <Fact>
    Public Sub PanelReport_OfAPanelTheDatabaseDoesNotHold_IsShownAndLoggedAsAnError()
        Dim log As String = Nothing
        Dim result As Object = RunPanelReport("00000000-0000-0000-0000-000000000001", New HostCallback,
            Function()
                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box Is Nothing Then Return False
                log = modGlobals.gErrObj.AppErrorFile
                box.Close()
                Return True
            End Function)
        Assert.Equal(vbObjectError + 6003, CInt(result))
        Assert.Null(Shown(Of Viewer)())
        Assert.EndsWith("Error " & (vbObjectError + 6003) & " in clsReporter.IReports_StartPanelReport: Application-defined or object-defined error.", IO.File.ReadAllLines(log).Last())
    End Sub
End Class
