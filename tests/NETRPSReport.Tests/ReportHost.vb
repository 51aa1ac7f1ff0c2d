Imports CrystalDecisions.Windows.Forms

' The reports as the main program runs them: clsReporter created by its ProgId, the callback object
' handed in, a Start function showing its modal window. A timer on the test's thread works the
' windows while they are shown, one step a tick (a step returns False to be tried again at the
' next tick); the settings and data are the run's (scripts/setup.d).
Public Module ReportHost
    ''' <summary>The host's reporter (the last reporter finalized releases the report's shared objects).</summary>
    Public ReadOnly reporter As Object = CreateObject("clsReporter_NET.clsReporter")

    ''' <summary>The run's folder (beside the registry), where the printer writes its jobs (printed/).</summary>
    Public ReadOnly RunFolder As String = IO.Path.GetDirectoryName(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"))

    ''' <summary>The program folder, where the report loads the PIF assembly from, ends in a separator
    ''' (the program's path is joined to it as is); the test runner's domain is set up without one.</summary>
    Sub New()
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

    ''' <summary>Calls the Start function and works its windows with the steps; the Start function's
    ''' result. Whatever is still shown after the steps (or a failed one) is closed.</summary>
    Public Function RunReport(ByVal start As Func(Of Object), ByVal callback As HostCallback, ByVal ParamArray steps() As Func(Of Boolean)) As Object
        Dim host As Object = callback
        reporter.CallBack(host)
        Dim failure As Exception = Nothing
        Dim nextStep As Integer = 0
        Dim started As Date = Now
        Dim running As Boolean
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Try
                    ' A step that shows a modal window it does not close fails with that window's caption.
                    If running Then Throw New Exception("a step left this window open: " & Application.OpenForms(Application.OpenForms.Count - 1).Text)
                    If nextStep < steps.Length And Now < started.AddSeconds(60) Then
                        running = True
                        If steps(nextStep)() Then nextStep += 1
                        running = False
                        Return
                    End If
                    If nextStep < steps.Length Then Throw New TimeoutException("step " & nextStep & ", windows: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name)))
                Catch ex As Exception
                    failure = ex
                    nextStep = steps.Length
                End Try
                For Each form As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                    form.Close()
                Next
            End Sub
        timer.Start()
        Dim result As Object = start()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("while the windows were shown", failure)
        Return result
    End Function

    Public Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>The open window of a class the tests cannot name (Friend), by its type name.</summary>
    Public Function ShownNamed(ByVal typeName As String) As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.GetType().Name = typeName)
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control) As T
        For Each child As Control In parent.Controls
            Dim found As T = If(TypeOf child Is T, CType(child, T), Find(Of T)(child))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Function Named(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True).First()
    End Function

    ''' <summary>A click on the window's toolbar button with this tag, as a mouse click makes it
    ''' (through the tool strip's ItemClicked).</summary>
    Public Sub ClickTool(ByVal window As Form, ByVal tag As String)
        Dim strip As ToolStrip = Find(Of ToolStrip)(Find(Of NET_RPSReport.ToolbarControl)(window))
        Dim button As ToolStripItem = strip.Items.Cast(Of ToolStripItem)().First(Function(item) tag.Equals(item.Tag))
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(strip, {New ToolStripItemClickedEventArgs(button)})
    End Sub

    ''' <summary>Runs the action once this step is over: for one that opens a modal dialog.</summary>
    Public Sub Later(ByVal action As Action)
        Application.OpenForms(0).BeginInvoke(action)
    End Sub

    ''' <summary>Whether a page of the window's report holds the text.</summary>
    Public Function Showing(ByVal window As Form, ByVal text As String) As Boolean
        Dim viewer As CrystalReportViewer = Find(Of CrystalReportViewer)(window)
        viewer.ShowFirstPage()
        Return viewer.SearchForText(text)
    End Function

    ''' <summary>The jobs the printer has written, in the order printed.</summary>
    Public Function Printed() As String()
        Return IO.Directory.GetFiles(IO.Path.Combine(RunFolder, "printed")).OrderBy(Function(f) CInt(IO.Path.GetFileNameWithoutExtension(f))).ToArray()
    End Function

    ''' <summary>Waits (up to 20 s) until the printer has written this many jobs, the last one whole.</summary>
    Public Function PrintedCount(ByVal count As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(20)
        Do While (Printed().Length < count OrElse Not IO.File.ReadAllText(Printed().Last()).Contains("%%EOF")) And Now < until
            Threading.Thread.Sleep(200)
        Loop
        Return Printed().Length >= count
    End Function
End Module
