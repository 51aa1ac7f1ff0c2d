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

    Private Shared Sub SecondReporter()
        CreateObject("clsReporter_NET.clsReporter")
    End Sub

    Private Shared Function Showing(ByVal text As String) As Boolean
        Return ReportHost.Showing(Shown(Of Viewer)(), text)
    End Function

    <Fact>
    Public Sub PanelReport_ListsTheMasterReportsAndShowsTheChosenOnePageByPage()
        Dim callback As New HostCallback
        Dim jobs As Integer = Printed().Length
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
                Click("BtnPrint")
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
        Assert.Equal({"33 'Harbor Street Bakery - Account Setup & Info Reports' viewed", "33 'Harbor Street Bakery - Output Functions' viewed",
                      "34 'Harbor Street Bakery - Output Functions' printed to Printer"}, callback.Calls)
        ' The printed first page, a full one, holds every line of the page shown: it ends with its
        ' last line and the footer.
        Assert.True(PrintedCount(jobs + 1))
        Dim printout As String = IO.File.ReadAllText(Printed().Last())
        Dim page1 As String = printout.Substring(printout.IndexOf("%%Page: 1 1"), printout.IndexOf("%%Page: 2 2") - printout.IndexOf("%%Page: 1 1"))
        ' The PostScript shows a line's characters as the strings (in parentheses) of its TJ array.
        Dim pageText As String = String.Concat(Text.RegularExpressions.Regex.Matches(page1, "\(((?:\\.|[^\\)])*)\)").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value)).Replace(" ", "")
        Assert.EndsWith("3 1 Activation No Entry No Entry No Entry Page 1 of 3".Replace(" ", ""), pageText)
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
    Public Sub PanelReport_OfAPanelWithoutZoneNotes_ShowsItsPoints()
        ' A second panel of the type, with the first one's DAT and no notes.
        Const BARE_PANEL As String = "A1B2C3D4-0000-4000-8000-000000000025"
        Using con As New SqlClient.SqlConnection(BRATEZA.GlobalSettings.CGlobalSettings.GetServerDBConnectString()),
              cmd As New SqlClient.SqlCommand("INSERT INTO Panel (GUID, paneltype, Name) VALUES (@p0, 25, 'Quay Lane Florist'); " &
                                              "INSERT INTO DAT SELECT @p0, Data FROM DAT WHERE GUID = @p1;", con)
            cmd.Parameters.AddWithValue("@p0", BARE_PANEL)
            cmd.Parameters.AddWithValue("@p1", PANEL)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
        ' The host's reporter of another panel is released, and finalized, before this one runs.
        SecondReporter()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim result As Object = RunPanelReport(BARE_PANEL, New HostCallback,
            Function() Loaded(),
            Function()
                Later(Sub() Reports().SelectedIndex = 1)
                Return True
            End Function,
            Function()
                Assert.True(Showing("Delay       2     45"))
                Assert.False(Showing("Garage door contact replaced in May."))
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
