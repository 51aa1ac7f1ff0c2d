' Builds the report viewer's toolbar and turns clicks on it into two events: OnToolbarButtonClick,
' carrying a tbButton value, and OnZoom, carrying a ZoomValue. The constructor that takes a
' Boolean fills the zoom menu items, loads the button images into ImageListToolbar, then creates
' the buttons and adds them to ToolStrip1. Each button's Tag string is what ToolStrip1_ItemClicked
' matches to pick the tbButton value, and each button's index constant is where its image sits in
' the image list. The zoom percentages come from separate menu-item handlers rather than the
' strip's ItemClicked event.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports GlobalSettings

Public Class ToolbarControl

    'Configure Toolbar items
    Private Const btnPrint As Short = 0
    Private Const btnChangeLogo As Short = 1
    Private Const btnSaveAs As Short = 2
    Private Const btnZoom As Short = 3
    Private Const btnMultiple As Short = 4
    Private Const btnSearch As Short = 5
    Private Const btnFirst As Short = 6
    Private Const btnPrevious As Short = 7
    Private Const btnNext As Short = 8
    Private Const btnLast As Short = 9
    Private Const btnGoto As Short = 10
    Private Const btnCustomize As Short = 11

    Private obtnPrint As ToolStripButton
    Private obtnSaveAs As ToolStripButton
    Private obtnChangeLogo As ToolStripButton
    Private obtnExport1 As ToolStripButton
    Private obtnMultiple As ToolStripButton
    Private obtnSearch As ToolStripButton
    Private obtnFirst As ToolStripButton
    Private obtnLast As ToolStripButton
    Private obtnPrevious As ToolStripButton
    Private obtnNext As ToolStripButton
    Private obtnCustomize As ToolStripButton
    Private obtnGoto As ToolStripButton
    Private obtnZoom As ToolStripDropDownButton
    Private obtnZoomValues As ToolStripDropDown

    ''' <summary>
    ''' Set only while ZoomReport's dialog is open; its OnZoom is relayed through CallZoom.
    ''' </summary>
    Private customZoomObj As Zoom

    Public Event OnZoom As ZoomHandler
    Public Event OnToolbarButtonClick As ClickHandler

    ''' <summary>
    ''' Runs only the designer setup, so no buttons, images or zoom items are created and the button
    ''' fields stay Nothing; ShowChangeLogoButton needs the other constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The order matters: the zoom menu items must exist before LoadToolBarButtons puts them in the
    ''' zoom drop-down, and the images are loaded first so each button's ImageIndex has an image at
    ''' that position.
    ''' </summary>
    Public Sub New(ByVal ShowMultipleReportButton As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        LoadContextMenuValues()
        GetIconsForToolbar()

        'Add any initialization after the InitializeComponent() call
        LoadToolBarButtons()

        ' The Multiple button is always built and added, then taken off the strip here, so its Tag
        ' case in ToolStrip1_ItemClicked can only fire when the caller passes True.
        If ShowMultipleReportButton = False Then
            ToolStrip1.Items.Remove(obtnMultiple)
        End If

        ToolStrip1.Refresh()
    End Sub

    ''' <summary>
    ''' The tsMenuItem fields are wired through Handles clauses, so assigning each new instance to
    ''' its field also connects it to the matching _Click handler below.
    ''' </summary>
    Private Sub LoadContextMenuValues()
        tsMenuItem25 = New ToolStripMenuItem("25%")
        tsMenuItem25.Available = True
        tsMenuItem50 = New ToolStripMenuItem("50%")
        tsMenuItem50.Available = True
        tsMenuItem75 = New ToolStripMenuItem("75%")
        tsMenuItem75.Available = True
        tsMenuItem100 = New ToolStripMenuItem("100%")
        tsMenuItem100.Available = True
        tsMenuItem150 = New ToolStripMenuItem("150%")
        tsMenuItem150.Available = True
        tsMenuItem200 = New ToolStripMenuItem("200%")
        tsMenuItem200.Available = True
        tsMenuItem300 = New ToolStripMenuItem("300%")
        tsMenuItem300.Available = True
        tsMenuItem400 = New ToolStripMenuItem("400%")
        tsMenuItem400.Available = True
        ' The custom entry takes its caption from ReportText, while the percentage captions are
        ' fixed text.
        tsMenuItemCustom = New ToolStripMenuItem(ReportText(1864).Trim())
        tsMenuItemCustom.Available = True

    End Sub

    ''' <summary>
    ''' Images are fetched by key name from a file-based resource set named ToolbarImagesReports in
    ''' the Resources subfolder of the folder returned by GetResxFolder.
    ''' </summary>
    Private Sub GetIconsForToolbar()
        Dim strTmp As String
        Dim collectionOfImages() As Image
        Dim i As Integer

        'get location of resx folder from global settings object
        strTmp = BRATEZA.GlobalSettings.CGlobalSettings.GetResxFolder

        Dim rm As System.Resources.ResourceManager = System.Resources.ResourceManager.CreateFileBasedResourceManager("ToolbarImagesReports", strTmp & "\Resources", Nothing)

        'Add image list into array collectionOfImages        
        ReDim collectionOfImages(11)

        collectionOfImages(btnPrint) = CType(rm.GetObject("Print"), System.Drawing.Image)
        collectionOfImages(btnChangeLogo) = CType(rm.GetObject("ChangeLogo"), System.Drawing.Image)
        collectionOfImages(btnSaveAs) = CType(rm.GetObject("SaveAs"), System.Drawing.Image)
        collectionOfImages(btnZoom) = CType(rm.GetObject("Zoom"), System.Drawing.Image)
        collectionOfImages(btnMultiple) = CType(rm.GetObject("Multiple Reports"), System.Drawing.Image)
        collectionOfImages(btnSearch) = CType(rm.GetObject("Search"), System.Drawing.Image)
        collectionOfImages(btnFirst) = CType(rm.GetObject("First"), System.Drawing.Image)
        collectionOfImages(btnPrevious) = CType(rm.GetObject("Previous"), System.Drawing.Image)
        collectionOfImages(btnNext) = CType(rm.GetObject("Next"), System.Drawing.Image)
        collectionOfImages(btnLast) = CType(rm.GetObject("Last"), System.Drawing.Image)
        collectionOfImages(btnGoto) = CType(rm.GetObject("Goto"), System.Drawing.Image)
        collectionOfImages(btnCustomize) = CType(rm.GetObject("Customize"), System.Drawing.Image)
        ' The images have already been read into the array, so the resource set can be released
        ' before they are added to the image list.
        rm.ReleaseAllResources()

        ' Adding in index order means the image at array slot i ends up at image-list position i,
        ' for example btnZoom = 3 gives the Zoom image at position 3.
        For i = 0 To collectionOfImages.GetUpperBound(0)
            ImageListToolbar.Images.Add(collectionOfImages(i))
        Next
        'attach to imagelist for toolstrip
        ToolStrip1.ImageList = ImageListToolbar
    End Sub

    Private Sub LoadToolBarButtons()
        Try

            'with toolstrip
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
            obtnCustomize = New ToolStripButton

            ' Clearing first removes any items the designer put on the strip, so the strip holds
            ' only the buttons built here.
            ToolStrip1.Items.Clear()

            With obtnPrint
                .Text = ReportText(558).Trim() 'ReportText can only return one line of report text per call hence this duplicate call of ReportText
                ' The Tag strings must match the Case labels in ToolStrip1_ItemClicked exactly; a
                ' button whose Tag is not listed there raises no event.
                .Tag = "BtnPrint"
                .ToolTipText = ReportText(1851).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnPrint
                .Enabled = True
                ' Only the Print button is given an explicit 48 by 48 size; the others keep their
                ' default size.
                .Size = New System.Drawing.Size(48, 48)
            End With

            With obtnSaveAs
                .Text = ReportText(559).Trim() 'ditto as above
                .Tag = "BtnSaveAs"
                .ToolTipText = ReportText(559).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnSaveAs
                .Enabled = True
            End With

            With obtnMultiple
                .Text = ReportText(562).Trim() 'ditto as above
                .Tag = "BtnMultiple"
                .ToolTipText = ReportText(562).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .ImageIndex = btnMultiple
                .TextImageRelation = TextImageRelation.ImageAboveText
                .Enabled = True
            End With

            With obtnSearch
                .Text = ReportText(560).Trim() 'ditto as above
                .Tag = "BtnSearch"
                .ToolTipText = ReportText(560).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnSearch
                .Enabled = True
            End With

            With obtnZoom
                .Text = ReportText(561).Trim()
                .Tag = "BtnZoom"
                .ToolTipText = ReportText(561).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnZoom
                .Enabled = True
                ' The zoom button opens the drop-down of fixed percentages plus the custom entry;
                ' each of those items raises OnZoom through its own _Click handler.
                .DropDown = obtnZoomValues
                obtnZoomValues.Items.AddRange(New ToolStripItem() {tsMenuItem25, tsMenuItem50, tsMenuItem75, tsMenuItem100, tsMenuItem150, tsMenuItem200, tsMenuItem300, tsMenuItem400, tsMenuItemCustom})
            End With

            With obtnFirst
                .Text = ReportText(580).Trim()
                .Tag = "BtnFirst"
                .ToolTipText = ReportText(580).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnFirst
                .Enabled = True
            End With

            With obtnPrevious
                .Text = ReportText(563).Trim()
                .Tag = "BtnPrevious"
                .ToolTipText = ReportText(563).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnPrevious
                .Enabled = True
            End With

            With obtnNext
                .Text = ReportText(564).Trim()
                .Tag = "BtnNext"
                .ToolTipText = ReportText(564).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnNext
                .Enabled = True
            End With

            With obtnLast
                .Text = ReportText(581).Trim()
                .Tag = "BtnLast"
                .ToolTipText = ReportText(581).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnLast
                .Enabled = True
            End With

            With obtnGoto
                .Text = ReportText(582).Trim() 'ditto as above
                .Tag = "BtnGoto"
                .ToolTipText = ReportText(582).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnGoto
                .Enabled = True
            End With

            With obtnChangeLogo
                .Text = ReportText(583).Trim()
                .Tag = "BtnChangeLogo"
                .ToolTipText = ReportText(583).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnChangeLogo
                .Enabled = True
            End With

            With obtnCustomize
                ' The Customize caption comes from GetMultiString rather than ReportText.
                .Text = GetMultiString(2244).Trim()
                .Tag = "BtnCustomize"
                .ToolTipText = GetMultiString(2244).Trim()
                .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .TextImageRelation = TextImageRelation.ImageAboveText
                .ImageIndex = btnCustomize
                .Enabled = True
            End With

            ' When gComapareReport is True the Customize button is left off the strip, so its Tag
            ' case can never be reached in that mode.
            If gComapareReport Then
                ToolStrip1.Items.AddRange(New ToolStripItem() {obtnPrint, obtnChangeLogo, obtnSaveAs, obtnZoom, obtnMultiple, obtnSearch, obtnFirst, obtnPrevious, obtnNext, obtnLast, obtnGoto})
            Else
                ToolStrip1.Items.AddRange(New ToolStripItem() {obtnPrint, obtnChangeLogo, obtnSaveAs, obtnZoom, obtnMultiple, obtnSearch, obtnFirst, obtnPrevious, obtnNext, obtnLast, obtnGoto, obtnCustomize})
            End If

            ToolStrip1.Refresh()

        Catch ex As Exception
            Dim strErr As String = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Shows the Zoom dialog modally; the handler is attached before ShowDialog so any value the
    ''' dialog raises while open is forwarded, and the dialog is disposed once it closes.
    ''' </summary>
    Private Sub ZoomReport()

        customZoomObj = New Zoom
        AddHandler customZoomObj.OnZoom, AddressOf CallZoom
        customZoomObj.ShowDialog()
        customZoomObj.Dispose()

    End Sub

    ''' <summary>
    ''' The dialog supplies an Integer while OnZoom expects a ZoomValue; Option Strict Off lets the
    ''' value convert implicitly, so any integer passes through even if it is not a named ZoomValue
    ''' member.
    ''' </summary>
    Private Sub CallZoom(ByVal zoomval As Integer)
        RaiseEvent OnZoom(zoomval)
    End Sub

    ''' <summary>
    ''' Reads and sets the Enabled state of the Change Logo button, so the button always stays
    ''' visible and is only greyed out; it needs the constructor that builds the buttons.
    ''' </summary>
    Public Property ShowChangeLogoButton() As Boolean
        Get
            Return obtnChangeLogo.Enabled
        End Get
        Set(ByVal Value As Boolean)
            obtnChangeLogo.Enabled = Value
        End Set
    End Property

    Private Sub ToolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        ' Only items placed directly on ToolStrip1 reach this handler, so the zoom menu items
        ' never arrive here. Clicking the zoom button itself arrives with Tag "BtnZoom", which
        ' matches no case, so nothing is raised.
        Dim EventString As String = e.ClickedItem.Tag.ToString

        ' The Tag strings are mapped to tbButton values so listeners handle an enum rather than
        ' the button objects or their captions.
        Select Case EventString
            Case "BtnPrint"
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
            Case "BtnCustomize"
                RaiseEvent OnToolbarButtonClick(tbButton.Customize)
        End Select
    End Sub

    ''' <summary>
    ''' Each zoom menu item raises OnZoom with a fixed ZoomValue; for example, choosing "150%"
    ''' raises ZoomValue.zoom150.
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
    ''' The custom entry raises ZoomValue.Custom and passes no percentage, so the listener has to
    ''' obtain the actual value itself.
    ''' </summary>
    Private Sub tsMenuItemCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuItemCustom.Click
        RaiseEvent OnZoom(ZoomValue.Custom)
    End Sub

    ''' <summary>
    ''' Signatures for the two public events: ClickHandler identifies which toolbar button was
    ''' pressed, and ZoomHandler carries the chosen zoom value.
    ''' </summary>
    Public Delegate Sub ClickHandler(ByVal ButtonName As tbButton)
    Public Delegate Sub ZoomHandler(ByVal zoomvalue As ZoomValue)

End Class
