Imports NET_RPSReport
Imports NET_RpsTLB

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The report jobs besides viewing (ReportHost): print and Save As, the multiple reports, the logo,
' the print header, and the notes, compare and list reports.
Public Class ReportJobTests
    Private Const PANEL As String = "A1B2C3D4-0000-4000-8000-000000006412"
    Private Const ACCOUNT As String = "'Harbor Street Bakery - Account Setup & Info Reports'"
    Private Shared ReadOnly Setup As String = "Software\Ixdalin\RPS\Setup"
    Private ReadOnly exports As String = IO.Path.Combine(RunFolder, "reports")
    Private ReadOnly callback As New HostCallback

    Public Sub New()
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Setup)
            key.DeleteValue("ReportFormat", False)
            key.DeleteValue("LogoPath", False)
        End Using
        Array.ForEach(IO.Directory.GetFiles(exports), AddressOf IO.File.Delete)
    End Sub

    Private Shared Function Setting(ByVal name As String) As String
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Setup)
            Return CStr(key.GetValue(name))
        End Using
    End Function

    Private Function PanelReport(ByVal ParamArray steps() As Func(Of Boolean)) As Object
        reporter.PanelGUID = PANEL
        Return RunReport(Function() reporter.StartPanelReport(), callback,
                         New Func(Of Boolean)() {AddressOf Loaded}.Concat(steps).ToArray())
    End Function

    Private Shared Function Loaded() As Boolean
        Return Shown(Of Viewer)() IsNot Nothing AndAlso Find(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(Shown(Of Viewer)()).Visible
    End Function

    ''' <summary>Saves in frmFile (once it is shown) under the name in the format, ticking Apply To All.</summary>
    Private Shared Function SaveAs(ByVal name As String, ByVal format As Integer, Optional ByVal applyToAll As Boolean = False) As Boolean
        Dim dialog As Form = ShownNamed("frmFile")
        If dialog Is Nothing Then Return False
        Named(dialog, "txtFileName").Text = name
        CType(Named(dialog, "cboFormat"), ComboBox).SelectedIndex = format
        CType(Named(dialog, "ckbApplyAll"), CheckBox).Checked = applyToAll
        CType(Named(dialog, "btnSave"), Button).PerformClick()
        Return True
    End Function

    ''' <summary>Waits (up to 20 s) until the printer has written this many jobs.</summary>
    Private Shared Function PrintedCount(ByVal count As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(20)
        Do While Printed().Length < count And Now < until
            Threading.Thread.Sleep(200)
        Loop
        Return Printed().Length >= count
    End Function

    <Fact>
    Public Sub PanelReport_PrintsAndSavesTheShownReport()
        Dim jobs As Integer = Printed().Length
        Dim result As Object = PanelReport(
            Function()
                ClickTool(Shown(Of Viewer)(), "BtnPrint")
                Assert.True(PrintedCount(jobs + 1))
                Assert.StartsWith("%!PS", IO.File.ReadAllText(Printed().Last()))
                Later(Sub() ClickTool(Shown(Of Viewer)(), "BtnSaveAs"))
                Return True
            End Function,
            Function() SaveAs("", 3),
            Function()
                ' An empty name is refused: the dialog stays.
                Assert.NotNull(ShownNamed("frmFile"))
                Return SaveAs("North/Office:1", 3, True)
            End Function,
            Function()
                If ShownNamed("frmFile") IsNot Nothing Then Return False
                Shown(Of Viewer)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        ' ValidateFilename makes the name one the file system takes.
        Assert.Contains("Harbor Street Bakery", IO.File.ReadAllText(IO.Path.Combine(exports, "North+Office+1.htm")))
        Assert.Equal("3", Setting("ReportFormat"))
        Assert.Equal({"34 " & ACCOUNT & " printed to Printer", "34 " & ACCOUNT & " exported to HTML"}, callback.Calls.Skip(1))
    End Sub

    <Fact>
    Public Sub MultipleReports_ExportsAndPrintsEachCheckedReport()
        Dim jobs As Integer = Printed().Length
        Dim result As Object = PanelReport(
            Function()
                Later(Sub() ClickTool(Shown(Of Viewer)(), "BtnMultiple"))
                Return True
            End Function,
            Function()
                Dim dialog As ReportsListDialog = Shown(Of ReportsListDialog)()
                If dialog Is Nothing Then Return False
                Dim list As CheckedListBox = Find(Of CheckedListBox)(dialog)
                DirectCast(Named(dialog, "BtnSelectAll"), Button).PerformClick()
                Assert.Equal(list.Items.Count, list.CheckedItems.Count)
                DirectCast(Named(dialog, "BtnClear"), Button).PerformClick()
                Assert.Empty(list.CheckedItems)
                list.SetItemChecked(0, True)
                list.SetItemChecked(1, True)
                Later(Sub() DirectCast(Named(dialog, "BtnSaveAs"), Button).PerformClick())
                Return True
            End Function,
            Function() SaveAs("Harbor Street Bakery - Account Setup & Info Reports", 0, True),
            Function()
                Dim dialog As ReportsListDialog = Shown(Of ReportsListDialog)()
                If ShownNamed("frmFile") IsNot Nothing OrElse Not Named(dialog, "BtnSaveAs").Enabled Then Return False
                Assert.Equal("Ready", Named(dialog, "StatusBar").Text)
                DirectCast(Named(dialog, "BtnPrint"), Button).PerformClick()
                dialog.Close()
                Shown(Of Viewer)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        Assert.True(PrintedCount(jobs + 2))
        Assert.StartsWith("%PDF-1.4", IO.File.ReadAllText(IO.Path.Combine(exports, "Harbor Street Bakery - Zone Points Reports.pdf")))
        Assert.Equal({"34 " & ACCOUNT & " exported to PDF", "34 'Harbor Street Bakery - Zone Points Reports' exported to PDF",
                      "34 " & ACCOUNT & " printed to Printer", "34 'Harbor Street Bakery - Zone Points Reports' printed to Printer"}, callback.Calls.Skip(1))
    End Sub
End Class
