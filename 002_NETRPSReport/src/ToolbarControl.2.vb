' Builds the report viewer's toolbar at run time and turns clicks on it into two kinds of
' notification: OnToolbarButtonClick with a tbButton value, and OnZoom with a zoom choice. Each
' constructor calls three steps in a fixed order. LoadContextMenuValues makes the zoom menu items
' and GetIconsForToolbar fills the image list, and both must finish before LoadToolBarButtons,
' which puts those items into the Zoom drop-down and points each button at an image by index.
' After that, ToolStrip1_ItemClicked maps each clicked button's Tag string to a tbButton value,
' and the per-item Click handlers map each zoom percentage to a ZoomValue.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Partial Public Class ToolbarControl

    ''' <summary>
    ''' Delegate signatures for a button notification carrying a tbButton and a zoom notification
    ''' carrying a ZoomValue.
    ''' </summary>
    Public Delegate Sub ClickHandler(ByVal ButtonName As tbButton)
    Public Delegate Sub ZoomHandler(ByVal zoomvalue As ZoomValue)

    'Toolbar Button Variables

    'Toolbar Index variables

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call LoadContextMenuValues()
        ' Icons are loaded before the buttons are built because LoadToolBarButtons sets ImageIndex
        ' values that refer to positions in ImageListToolbar.
        Call GetIconsForToolbar()
        Call LoadToolBarButtons()
        ' Repaints the strip after its items were replaced at run time.
        Me.ToolStrip1.Refresh()
    End Sub
    Public Sub New(ByVal ShowMultipleReportButton As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call LoadContextMenuValues()
        Call GetIconsForToolbar()
        Call LoadToolBarButtons()
        ' This runs after InitializeComponent. The parameterless constructor builds the same
        ' icons, buttons and zoom items.
        If ShowMultipleReportButton = False Then
            ' The Multiple Reports button can only be removed here, after LoadToolBarButtons has
            ' created it and added it to the strip; its Tag case in ToolStrip1_ItemClicked then
            ' simply never fires.
            Me.ToolStrip1.Items.Remove(obtnMultiple)
        End If
        Me.ToolStrip1.Refresh()
    End Sub

    ''' <summary>
    ''' Creates one menu item per fixed zoom percentage plus a custom entry. Assigning new objects
    ''' to these fields is what attaches the Handles clauses of the tsMenuItem Click handlers below,
    ''' so this must run before the items are used.
    ''' </summary>
    Private Sub LoadContextMenuValues()
        Me.tsMenuItem25 = New System.Windows.Forms.ToolStripMenuItem("25%")
        Me.tsMenuItem25.Available = True
        Me.tsMenuItem50 = New System.Windows.Forms.ToolStripMenuItem("50%")
        Me.tsMenuItem50.Available = True
        Me.tsMenuItem75 = New System.Windows.Forms.ToolStripMenuItem("75%")
        Me.tsMenuItem75.Available = True
        Me.tsMenuItem100 = New System.Windows.Forms.ToolStripMenuItem("100%")
        Me.tsMenuItem100.Available = True
        Me.tsMenuItem150 = New System.Windows.Forms.ToolStripMenuItem("150%")
        Me.tsMenuItem150.Available = True
        Me.tsMenuItem200 = New System.Windows.Forms.ToolStripMenuItem("200%")
        Me.tsMenuItem200.Available = True
        Me.tsMenuItem300 = New System.Windows.Forms.ToolStripMenuItem("300%")
        Me.tsMenuItem300.Available = True
        Me.tsMenuItem400 = New System.Windows.Forms.ToolStripMenuItem("400%")
        Me.tsMenuItem400.Available = True
        ' The custom entry's caption comes from the localized ReportText table rather than a
        ' literal percentage.
        Me.tsMenuItemCustom = New System.Windows.Forms.ToolStripMenuItem(ReportText(1864).Trim)
        Me.tsMenuItemCustom.Available = True
    End Sub

    ''' <summary>
    ''' Loads eleven toolbar images from a .resources file on disk, not from the assembly, and
    ''' copies them in order into ImageListToolbar, which then becomes the ToolStrip's image source.
    ''' </summary>
    Private Sub GetIconsForToolbar()
        Dim nCtr As Integer
        Dim resmng As System.Resources.ResourceManager 'Resources
        Dim imgarr() As System.Drawing.Image
        Dim sResxDirectory As String

        sResxDirectory = BRATEZA.GlobalSettings.CGlobalSettings.GetResxFolder()
        ' Looks for resource files with base name "ToolbarImagesReports" in a "Resources"
        ' subfolder of the configured resx folder; passing Nothing uses the default ResourceSet
        ' type.
        resmng = System.Resources.ResourceManager.CreateFileBasedResourceManager("ToolbarImagesReports", sResxDirectory & "\Resources", Nothing)

        ' Bounds 0 to 10 give eleven slots, and each slot number becomes the ImageIndex used by
        ' LoadToolBarButtons, e.g. "ChangeLogo" at 1 matches obtnChangeLogo.ImageIndex = 1 and
        ' "Goto" at 10 matches obtnGoto.
        Dim tplargearr(10) As System.Drawing.Image
        tplargearr(0) = CType(resmng.GetObject("Print"), System.Drawing.Image)
        tplargearr(1) = CType(resmng.GetObject("ChangeLogo"), System.Drawing.Image)
        tplargearr(2) = CType(resmng.GetObject("SaveAs"), System.Drawing.Image)
        tplargearr(3) = CType(resmng.GetObject("Zoom"), System.Drawing.Image)
        tplargearr(4) = CType(resmng.GetObject("Multiple Reports"), System.Drawing.Image)
        tplargearr(5) = CType(resmng.GetObject("Search"), System.Drawing.Image)
        tplargearr(6) = CType(resmng.GetObject("First"), System.Drawing.Image)
        tplargearr(7) = CType(resmng.GetObject("Previous"), System.Drawing.Image)
        tplargearr(8) = CType(resmng.GetObject("Next"), System.Drawing.Image)
        tplargearr(9) = CType(resmng.GetObject("Last"), System.Drawing.Image)
        tplargearr(10) = CType(resmng.GetObject("Goto"), System.Drawing.Image)
        ' The images have already been read into the array, so the resource manager's open
        ' resource sets are released before the images are added to the list.
        resmng.ReleaseAllResources()
        imgarr = tplargearr

        ' Images are appended in array order, so list positions equal array positions only when
        ' ImageListToolbar starts empty; any image already in it would shift every button's icon
        ' by one.
        For nCtr = 0 To imgarr.GetUpperBound(0)
            Me.ImageListToolbar.Images.Add(imgarr(nCtr))
        Next

        Me.ToolStrip1.ImageList = Me.ImageListToolbar
    End Sub

    ''' <summary>
    ''' Creates every toolbar item afresh, gives each a localized caption and tooltip from
    ''' ReportText, a Tag string for click dispatch and an icon index, then adds them to the strip
    ''' in one call.
    ''' </summary>
    Private Sub LoadToolBarButtons()
        Try
            obtnPrint = New ToolStripButton
            obtnSaveAs = New ToolStripButton
            obtnMultiple = New ToolStripButton
            obtnSearch = New ToolStripButton
            obtnZoom = New ToolStripDropDownButton
            obtnZoomValues = New ToolStripDropDown
            obtnFirst = New ToolStripButton
            obtnPrevious = New ToolStripButton
            obtnNext = New ToolStripButton
            obtnLast = New ToolStripButton
            obtnGoto = New ToolStripButton
            obtnChangeLogo = New ToolStripButton
            ' Clears whatever items the designer placed on the strip so that only the items built
            ' below remain.
            Me.ToolStrip1.Items.Clear()

            '------------------ Add Print button to the toolbar ---------------
            obtnPrint.Text = ReportText(558).Trim()
            ' The Tag string, not the caption, identifies the button; ToolStrip1_ItemClicked
            ' matches on these exact strings, so any change must be made in both places.
            obtnPrint.Tag = "BtnPrint"
            obtnPrint.ToolTipText = ReportText(1851).Trim()
            obtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnPrint.ImageIndex = 0
            obtnPrint.Enabled = True
            obtnPrint.Size = New System.Drawing.Size(48, 48)

            '----------------------Add Save As Button to the toolbar-------------------
            obtnSaveAs.Text = ReportText(559).Trim()
            obtnSaveAs.Tag = "BtnSaveAs"
            obtnSaveAs.ToolTipText = ReportText(559).Trim()
            obtnSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnSaveAs.ImageIndex = 2
            obtnSaveAs.Enabled = True

            '----------------Add Multiple Instances report button to the toolbar-------------
            obtnMultiple.Text = ReportText(562).Trim()
            obtnMultiple.Tag = "BtnMultiple"
            obtnMultiple.ToolTipText = ReportText(562).Trim()
            obtnMultiple.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnMultiple.ImageIndex = 4
            obtnMultiple.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnMultiple.Enabled = True

            '-----------------Add Search Report Data button to the toolbar---------------
            obtnSearch.Text = ReportText(560).Trim()
            obtnSearch.Tag = "BtnSearch"
            obtnSearch.ToolTipText = ReportText(560).Trim()
            obtnSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnSearch.ImageIndex = 5
            obtnSearch.Enabled = True

            '----------------Add Zoom with submenus for all Zoom values -----------
            obtnZoom.Text = ReportText(561).Trim()
            obtnZoom.Tag = "BtnZoom"
            obtnZoom.ToolTipText = ReportText(561).Trim()
            obtnZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnZoom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnZoom.ImageIndex = 3
            obtnZoom.Enabled = True
            ' The Zoom button opens its own drop-down list of percentages; choosing one raises the
            ' menu item's Click and not a toolbar button case.
            obtnZoom.DropDown = obtnZoomValues
            ' Requires LoadContextMenuValues to have run first, otherwise these fields would still
            ' be Nothing.
            obtnZoomValues.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMenuItem25, Me.tsMenuItem50, Me.tsMenuItem75, Me.tsMenuItem100, Me.tsMenuItem150, Me.tsMenuItem200, Me.tsMenuItem300, Me.tsMenuItem400, Me.tsMenuItemCustom})

            '------------------Add First Record Display ---------------------------
            obtnFirst.Text = ReportText(580).Trim()
            obtnFirst.Tag = "BtnFirst"
            obtnFirst.ToolTipText = ReportText(580).Trim()
            obtnFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnFirst.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnFirst.ImageIndex = 6
            obtnFirst.Enabled = True

            '----------------Add Previous Record Display button ----------------------
            obtnPrevious.Text = ReportText(563).Trim()
            obtnPrevious.Tag = "BtnPrevious"
            obtnPrevious.ToolTipText = ReportText(563).Trim()
            obtnPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnPrevious.ImageIndex = 7
            obtnPrevious.Enabled = True

            '------------------------Add Next Record Display button ------------------
            obtnNext.Text = ReportText(564).Trim()
            obtnNext.Tag = "BtnNext"
            obtnNext.ToolTipText = ReportText(564).Trim()
            obtnNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnNext.ImageIndex = 8
            obtnNext.Enabled = True

            '-------------------Add Last Rec Display Button to the toolbar----------------
            obtnLast.Text = ReportText(581).Trim()
            obtnLast.Tag = "BtnLast"
            obtnLast.ToolTipText = ReportText(581).Trim()
            obtnLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnLast.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnLast.ImageIndex = 9
            obtnLast.Enabled = True

            '-------------------Add Goto Record Display button to the Toolbar-----------------
            obtnGoto.Text = ReportText(582).Trim()
            obtnGoto.Tag = "BtnGoto"
            obtnGoto.ToolTipText = ReportText(582).Trim()
            obtnGoto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnGoto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnGoto.ImageIndex = 10
            obtnGoto.Enabled = True

            '-----------------------Add Change Logo button to the Toolbar -----------------------
            obtnChangeLogo.Text = ReportText(583).Trim()
            obtnChangeLogo.Tag = "BtnChangeLogo"
            obtnChangeLogo.ToolTipText = ReportText(583).Trim()
            obtnChangeLogo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            obtnChangeLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            obtnChangeLogo.ImageIndex = 1
            obtnChangeLogo.Enabled = True

            ' Display order differs from creation order: Change Logo sits second and Zoom precedes
            ' Multiple Reports. Icons follow ImageIndex, not position on the strip.
            Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {obtnPrint, obtnChangeLogo, obtnSaveAs, obtnZoom, obtnMultiple, obtnSearch, obtnFirst, obtnPrevious, obtnNext, obtnLast, obtnGoto})
            Me.ToolStrip1.Refresh()
        Catch ex As Exception
            Dim nErrorString As String
            nErrorString = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Shows a modal custom-zoom dialog and relays its OnZoom through CallZoom. A new dialog and a
    ''' new handler are created on each call, and the call blocks until the dialog closes.
    ''' </summary>
    Private Sub ZoomReport()
        customZoomObj = New Zoom
        AddHandler customZoomObj.OnZoom, AddressOf Me.CallZoom
        customZoomObj.ShowDialog()
    End Sub

    ''' <summary>
    ''' Forwards the dialog's numeric zoom value unchanged as this control's own OnZoom event.
    ''' </summary>
    Private Sub CallZoom(ByVal zoomval As Integer)
        RaiseEvent OnZoom(zoomval)
    End Sub

    ''' <summary>
    ''' Toggles Enabled rather than visibility, so when False the Change Logo button stays on the
    ''' strip but greyed out; reading it reflects the button's current Enabled state.
    ''' </summary>
    Public Property ShowChangeLogoButton() As Boolean
        Get
            ShowChangeLogoButton = obtnChangeLogo.Enabled
        End Get
        Set(ByVal Value As Boolean)
            obtnChangeLogo.Enabled = Value
        End Set
    End Property

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        Dim buttonname As String
        ' Tag.ToString is called on every clicked item, so every item placed directly on
        ' ToolStrip1 needs a non-Nothing Tag.
        buttonname = e.ClickedItem.Tag.ToString
        ' "BtnZoom" has no case, so clicking the Zoom button itself raises nothing; zoom changes
        ' arrive only through the menu item handlers below. Unknown tags are ignored.
        Select Case buttonname
            Case "BtnPrint" 'Print button click
                RaiseEvent OnToolbarButtonClick(tbButton.Print)
            Case "BtnSaveAs"
                RaiseEvent OnToolbarButtonClick(tbButton.SaveAs)
            Case "BtnSearch"
                RaiseEvent OnToolbarButtonClick(tbButton.Search)
            Case "BtnMultiple"
                RaiseEvent OnToolbarButtonClick(tbButton.MultipleReports)
            Case "BtnFirst"
                RaiseEvent OnToolbarButtonClick(tbButton.FirstRecord)
            Case "BtnPrevious"
                RaiseEvent OnToolbarButtonClick(tbButton.PreviousRecord)
            Case "BtnNext"
                RaiseEvent OnToolbarButtonClick(tbButton.NextRecord)
            Case "BtnLast"
                RaiseEvent OnToolbarButtonClick(tbButton.LastRecord)
            Case "BtnGoto"
                RaiseEvent OnToolbarButtonClick(tbButton.GotoRecord)
            Case "BtnChangeLogo"
                RaiseEvent OnToolbarButtonClick(tbButton.ChangeLogo)
        End Select
    End Sub

    ''' <summary>
    ''' Each fixed-percentage handler raises OnZoom with its matching ZoomValue member, e.g. the
    ''' "25%" item raises ZoomValue.zoom25.
    ''' </summary>
    Private Sub tsMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem25.Click
        RaiseEvent OnZoom(ZoomValue.zoom25)
    End Sub

    Private Sub tsMenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem50.Click
        RaiseEvent OnZoom(ZoomValue.zoom50)
    End Sub

    Private Sub tsMenuItem75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem75.Click
        RaiseEvent OnZoom(ZoomValue.zoom75)
    End Sub

    Private Sub tsMenuItem100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem100.Click
        RaiseEvent OnZoom(ZoomValue.zoom100)
    End Sub

    Private Sub tsMenuItem150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem150.Click
        RaiseEvent OnZoom(ZoomValue.zoom150)
    End Sub

    Private Sub tsMenuItem200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem200.Click
        RaiseEvent OnZoom(ZoomValue.zoom200)
    End Sub

    Private Sub tsMenuItem300_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem300.Click
        RaiseEvent OnZoom(ZoomValue.zoom300)
    End Sub

    Private Sub tsMenuItem400_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItem400.Click
        RaiseEvent OnZoom(ZoomValue.zoom400)
    End Sub

    ''' <summary>
    ''' The custom entry only reports ZoomValue.Custom; nothing in this handler opens the
    ''' custom-zoom dialog or supplies a percentage.
    ''' </summary>
    Private Sub tsMenuItemCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItemCustom.Click
        RaiseEvent OnZoom(ZoomValue.Custom)
    End Sub
End Class
