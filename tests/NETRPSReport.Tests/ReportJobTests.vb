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
                Later(Sub() DirectCast(Named(dialog, "BtnSaveAs"), Button).PerformClick())
                Return True
            End Function,
            Function() SaveAs("Harbor Street Bakery - Account Setup & Info Reports", 3, True),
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
        ' Apply To All saves every HTML report under the extension too.
        Assert.True(IO.File.Exists(IO.Path.Combine(exports, "Harbor Street Bakery - Account Setup & Info Reports.htm")))
        Assert.Contains("Harbor Street Bakery", IO.File.ReadAllText(IO.Path.Combine(exports, "Harbor Street Bakery - Zone Points Reports.htm")))
        Assert.Equal({"34 " & ACCOUNT & " exported to PDF", "34 'Harbor Street Bakery - Zone Points Reports' exported to PDF",
                      "34 " & ACCOUNT & " exported to HTML", "34 'Harbor Street Bakery - Zone Points Reports' exported to HTML",
                      "34 " & ACCOUNT & " printed to Printer", "34 'Harbor Street Bakery - Zone Points Reports' printed to Printer"}, callback.Calls.Skip(1))
    End Sub
    ''' <summary>Chooses the file in the open file dialog (once it is shown).</summary>
    Private Shared Function ChooseFile(ByVal path As String) As Boolean
        Dim dialog As Form = ShownNamed("DialogForm")
        If dialog Is Nothing Then Return False
        Dim name As ComboBox = dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) And c.DropDownStyle = ComboBoxStyle.DropDown)
        name.Text = path
        DirectCast(dialog.AcceptButton, Button).PerformClick()
        Return True
    End Function

    ''' <summary>The text of the message box shown, or Nothing; the box is closed.</summary>
    Private Shared Function Message() As String
        Dim box As Form = ShownNamed("MessageBoxForm")
        If box Is Nothing Then Return Nothing
        Dim text As String = box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
        box.Close()
        Return text
    End Function

    <Fact>
    Public Sub ChangeLogo_StoresAndShowsAnImage_RefusesAnyOtherFile()
        Dim logo As String = IO.Path.Combine(exports, "logo.png"), notImage As String = IO.Path.Combine(exports, "logo.txt")
        Using bitmap As New Drawing.Bitmap(40, 20)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
                g.Clear(Drawing.Color.Red)
            End Using
            bitmap.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        IO.File.WriteAllText(notImage, "not an image")
        Dim result As Object = PanelReport(
            Function()
                Later(Sub() ClickTool(Shown(Of Viewer)(), "BtnChangeLogo"))
                Return True
            End Function,
            Function() ChooseFile(notImage),
            Function()
                ' Image.FromFile throws: the error is shown and the file is not stored.
                If Message() Is Nothing Then Return False
                Assert.Null(Setting("LogoPath"))
                Later(Sub() ClickTool(Shown(Of Viewer)(), "BtnChangeLogo"))
                Return True
            End Function,
            Function() ChooseFile(logo),
            Function()
                If Setting("LogoPath") <> logo Then Return False
                ' The logo is drawn on the first page.
                Dim viewer As Control = Find(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(Shown(Of Viewer)())
                CType(viewer, CrystalDecisions.Windows.Forms.CrystalReportViewer).ShowFirstPage()
                Dim paper As Control = Find(Of TabPage)(viewer).Controls(0).Controls(0)
                Using page As New Drawing.Bitmap(paper.Width, paper.Height)
                    paper.DrawToBitmap(page, New Drawing.Rectangle(0, 0, page.Width, page.Height))
                    Assert.Contains(Enumerable.Range(0, 200).SelectMany(Function(x) Enumerable.Range(0, 100).Select(Function(y) page.GetPixel(x, y))), Function(c) c.R > 200 And c.G < 60)
                End Using
                Shown(Of Viewer)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
    End Sub

    ''' <summary>A step: the message box refusing the heights, then the next entry.</summary>
    Private Shared Function Refusal(ByVal expected As String, ByVal nextEntry As Action, ByVal update As Action) As Func(Of Boolean)
        Return Function()
                   Dim text As String = Message()
                   If text Is Nothing Then Return False
                   Assert.Equal("Customize Print Option: " & expected, text)
                   nextEntry()
                   If update IsNot Nothing Then Later(update)
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub Customize_ChangesThePrintHeader_RefusesHeightsBelowTheDefaultsOrPastThePage()
        Dim dialog As Form = Nothing
        Dim update As Action = Sub() DirectCast(Named(dialog, "btnUpdate"), Button).PerformClick()
        Dim result As Object = PanelReport(
            Function()
                Later(Sub() ClickTool(Shown(Of Viewer)(), "BtnCustomize"))
                Return True
            End Function,
            Function()
                dialog = Shown(Of EditAccountInformation)()
                If dialog Is Nothing Then Return False
                Assert.Equal("2160", Named(dialog, "txtHeaderHeight").Text)
                Named(dialog, "txtHeaderHeight").Text = "1000"
                Later(update)
                Return True
            End Function,
            Refusal("The heights must not be below the defaults (2160,240)", Sub() Named(dialog, "txtHeaderHeight").Text = "20000", update),
            Refusal("The header and footer do not fit on the page. Largest total height (14400)", Sub() Named(dialog, "txtHeaderHeight").Text = "2400", Nothing),
            Function()
                DirectCast(Named(dialog, "chkAccountName"), CheckBox).Checked = False
                DirectCast(Named(dialog, "chkDefaultCustomText"), CheckBox).Checked = False
                Named(dialog, "txtCustomText1").Text = "Night shift"
                Later(update)
                Return True
            End Function,
            Function()
                If Shown(Of EditAccountInformation)() IsNot Nothing Then Return False
                Assert.True(Showing(Shown(Of Viewer)(), "Night shift"))
                Assert.False(Showing(Shown(Of Viewer)(), "Harbor Street Bakery"))
                Shown(Of Viewer)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
    End Sub

    <Fact>
    Public Sub NoteReports_ShowTheAccountNoteAndTheSystemNote_AndPrint()
        Dim jobs As Integer = Printed().Length
        reporter.PanelGUID = PANEL
        Dim result As Object = RunReport(Function() reporter.StartAccountNoteReport(), callback,
            Function()
                Dim window As NotesReportsForm = Shown(Of NotesReportsForm)()
                If window Is Nothing OrElse Not window.Visible Then Return False
                Assert.True(Showing(window, "Call the owner before any dispatch"))
                Assert.True(Showing(window, "Harbor Street Bakery"))
                ClickTool(window, "BtnPrint")
                window.Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        Assert.True(PrintedCount(jobs + 1))
        result = RunReport(Function() reporter.StartSystemNoteReport(), callback,
            Function()
                Dim window As NotesReportsForm = Shown(Of NotesReportsForm)()
                If window Is Nothing OrElse Not window.Visible Then Return False
                Assert.True(Showing(window, "All panels are to be tested each spring."))
                Assert.True(Showing(window, "System Note Report"))
                window.Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        Assert.Equal({"34 'Account Note Report - Harbor Street Bakery' printed to Printer"}, callback.Calls)
    End Sub

    ''' <summary>A grid file of the host: one row a line, cells separated by tabs.</summary>
    Private Function Grid(ByVal ParamArray rows() As String) As vsFlexArray
        Dim file As String = IO.Path.Combine(exports, "grid.txt")
        IO.File.WriteAllLines(file, rows)
        Return vsFlexArray.FromFile(file)
    End Function

    <Fact>
    Public Sub CompareReport_ShowsTheComparedItemsUnderTheTitlesOfBothSides_AndPrints()
        Dim jobs As Integer = Printed().Length
        Dim data As vsFlexArray = Grid("Page" & vbTab & "Parameter" & vbTab & "Item" & vbTab & "Panel 2.01" & vbTab & "File 2.03",
                                       "Timers" & vbTab & "Exit Delay" & vbTab & "Seconds" & vbTab & "30" & vbTab & "45")
        reporter.PanelGUID = PANEL
        Dim result As Object = RunReport(Function() reporter.StartCompareReport(data), callback,
            Function()
                Dim window As CompareReportCode = Shown(Of CompareReportCode)()
                If window Is Nothing OrElse Not window.Visible Then Return False
                Assert.True(Showing(window, window.Text))
                Assert.True(Showing(window, "Panel 2.01"))
                Assert.True(Showing(window, "File 2.03"))
                Assert.True(Showing(window, "Exit Delay"))
                ClickTool(window, "BtnPrint")
                window.Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        Assert.True(PrintedCount(jobs + 1))
        Assert.Single(callback.Calls)
    End Sub

    ''' <summary>A list of rows of the host's grid, with its fixed column 0, of that many columns.</summary>
    Private Function ListGrid(ByVal columns As Integer) As vsFlexArray
        Return Grid(String.Join(vbTab, Enumerable.Range(0, columns).Select(Function(c) "H" & c)),
                    String.Join(vbTab, Enumerable.Range(0, columns).Select(Function(c) "V" & c)))
    End Function

    <Fact>
    Public Sub ListReport_ShowsEveryColumnOfTheGrid_PrintsAndSaves()
        Dim jobs As Integer = Printed().Length
        Dim data As vsFlexArray = ListGrid(12)
        Dim result As Object = RunReport(Function() reporter.StartListReport(data, "Panel List"), callback,
            Function()
                Dim window As PrintListCrystalReport = Shown(Of PrintListCrystalReport)()
                If window Is Nothing OrElse Not window.Visible Then Return False
                Assert.True(Showing(window, "Panel List"))
                Assert.True(Showing(window, "V1  V2"))
                Assert.True(Showing(window, "V10  V11"))
                ClickTool(window, "BtnPrint")
                Later(Sub() ClickTool(window, "BtnSaveAs"))
                Return True
            End Function,
            Function() SaveAs("Panels", 2),
            Function()
                If ShownNamed("frmFile") IsNot Nothing Then Return False
                Shown(Of PrintListCrystalReport)().Close()
                Return True
            End Function)
        Assert.Equal(0, CInt(result))
        Assert.True(PrintedCount(jobs + 1))
        Dim sheet As String = Text.Encoding.Default.GetString(IO.File.ReadAllBytes(IO.Path.Combine(exports, "Panels.xls")))
        Assert.StartsWith(ChrW(9) & ChrW(0), sheet)
        Assert.Contains("V11", sheet)
        Assert.Equal({"34 'Panel List' printed to Printer", "34 'Panel List' exported to Excel"}, callback.Calls)
    End Sub

    ''' <summary>Column 0 of the grid is its fixed column; the others are the list's, 1 to 41.</summary>
    <Theory>
    <InlineData(2)>
    <InlineData(42)>
    Public Sub ListReport_ShowsTheColumnsAfterTheFixedOne(ByVal columns As Integer)
        Dim data As vsFlexArray = ListGrid(columns)
        RunReport(Function() reporter.StartListReport(data, "Columns"), callback,
            Function()
                Dim window As PrintListCrystalReport = Shown(Of PrintListCrystalReport)()
                If window Is Nothing OrElse Not window.Visible Then Return False
                Assert.True(Showing(window, "V" & (columns - 1)))
                Assert.False(Showing(window, "V0"))
                window.Close()
                Return True
            End Function)
    End Sub
End Class
