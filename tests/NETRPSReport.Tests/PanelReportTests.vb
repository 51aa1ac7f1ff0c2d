Imports CrystalDecisions.Windows.Forms
Imports NET_RPSReport

' The panel report as the main program runs it: clsReporter created by its ProgId, the callback
' object handed in, the panel set, StartPanelReport showing the modal viewer. A timer on the test's
' thread works the windows while they are shown, one step a tick (a step returns False to be
' tried again at the next tick); the settings and data are the run's (scripts/setup.d).
Public Class PanelReportTests
    Private Const PANEL As String = "A1B2C3D4-0000-4000-8000-000000006412"

    ''' <summary>The program folder, where the report loads the PIF assembly from, ends in a separator
    ''' (the program's path is joined to it as is); the test runner's domain is set up without one.</summary>
    Shared Sub New()
        Dim setup As AppDomainSetup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(AppDomain.CurrentDomain)
        setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"
    End Sub

    Public Class HostCallback
        Public ReadOnly Calls As New List(Of String)

        Public Function CallBack(ByVal code As Short, ByVal unused As String, ByVal text As String, ByVal guid As String, ByVal name As String) As Integer
            Calls.Add(code & " " & text)
            Return 0
        End Function

        Public Function CallBack(ByVal code As Short, ByVal unused As String, ByVal text As String, ByVal guid As String, ByVal type As String, ByVal name As String) As Integer
            Return CallBack(code, unused, text, guid, name)
        End Function
    End Class

    ''' <summary>Starts the panel report of the panel and works its windows with the steps; the
    ''' Start function's result. Whatever is still shown after the steps (or a failed one) is closed.</summary>
    Private Shared Function RunPanelReport(ByVal panelGuid As String, ByVal callback As HostCallback, ByVal ParamArray steps() As Func(Of Boolean)) As Object
        Dim reporter As Object = CreateObject("clsReporter_NET.clsReporter")
        Dim host As Object = callback
        reporter.CallBack(host)
        reporter.PanelGUID = panelGuid
        Dim failure As Exception = Nothing
        Dim nextStep As Integer = 0
        Dim started As Date = Now
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Try
                    If nextStep < steps.Length And Now < started.AddSeconds(60) Then
                        If steps(nextStep)() Then nextStep += 1
                        Return
                    End If
                    If nextStep < steps.Length Then Throw New TimeoutException("step " & nextStep)
                Catch ex As Exception
                    failure = ex
                    nextStep = steps.Length
                End Try
                For Each form As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                    form.Close()
                Next
            End Sub
        timer.Start()
        Dim result As Object = reporter.StartPanelReport()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("while the windows were shown", failure)
        Return result
    End Function

    Private Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control) As T
        For Each child As Control In parent.Controls
            Dim found As T = If(TypeOf child Is T, CType(child, T), Find(Of T)(child))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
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

    ''' <summary>A click on the viewer's toolbar button with this tag, as a mouse click makes it
    ''' (through the tool strip's ItemClicked).</summary>
    Private Shared Sub Click(ByVal tag As String)
        Dim button As ToolStripItem = Toolbar().Items.Cast(Of ToolStripItem)().First(Function(item) tag.Equals(item.Tag))
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Toolbar(), {New ToolStripItemClickedEventArgs(button)})
    End Sub

    ''' <summary>Runs the action once this step is over: for one that opens a modal dialog.</summary>
    Private Shared Sub Later(ByVal action As Action)
        Shown(Of Viewer)().BeginInvoke(action)
    End Sub

    Private Shared Function Loaded() As Boolean
        Return Shown(Of Viewer)() IsNot Nothing AndAlso ReportViewer().Visible
    End Function

    Private Shared Function Showing(ByVal text As String) As Boolean
        ReportViewer().ShowFirstPage()
        Return ReportViewer().SearchForText(text)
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
                Reports().SelectedIndex = 3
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
End Class
