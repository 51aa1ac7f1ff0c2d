' Shows a checklist of the reports held in gcolMasterReports, lets the user check or uncheck them
' all, and prints the checked ones through PrintReports. Load fills the list in collection order,
' so list index i matches collection item i+1. Every handler sends its errors to the shared
' gErrObj, which records the error, shows a message, logs it and clears it. The handler then
' resumes at an exit label, where later errors are ignored.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmPrint
	Inherits System.Windows.Forms.Form
	
	Const mcMODULE_NAME As String = "frmPrint"

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmPrint
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Returns one shared form, and creates a new one only when none exists or the last one was
	''' disposed, so a closed form is replaced on the next access.
	''' </summary>
	Public Shared Property DefInstance() As frmPrint
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' This flag is True only while the constructor runs.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmPrint()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmPrint)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		
		Me.Close()
		
	End Sub
	
	
	Private Sub btnClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClear.Click
		
		On Error GoTo Err_Renamed
		
		Dim iLoop_Renamed As Short
		
		
		
		' Unchecks items 0 to Count-1; on an empty list the loop body never runs.
		For iLoop_Renamed = 0 To lstReports.Items.Count - 1
			lstReports.SetItemChecked(iLoop_Renamed, False)
		Next 
		
		' Clears the highlight as well as the check marks.
		lstReports.SelectedIndex = -1
		
Exit_Renamed: 
		
		On Error Resume Next
		Exit Sub
Err_Renamed: 
		
		' Tags the error with the module and procedure name so the logged entry shows where it
		' came from.
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "btnClear_Click()",  ,  ,  ,  , gWarningLevel)
		gErrObj.AddlText = ""
		gErrObj.MsgBox_Renamed()
		gErrObj.LogError()
		gErrObj.Clear()
		
		' Control continues at the exit label, so the error is reported once and the routine ends.
		Resume Exit_Renamed
		
	End Sub
	
	
	Private Sub btnExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExport.Click
		
	End Sub
	
	
	Private Sub btnPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrint.Click
		
		'******************************************************************
		'Description: This procedure calls the appropriate functions to
		'             print all selected reports.
		'Parameters:  None
		'Returns:     None
		'******************************************************************
		On Error GoTo Err_Renamed
		
		Dim iError As Integer
		
		iError = PrintReports()
		
		' Any nonzero return counts as failure and is turned into a custom error, so it reaches
		' the same reporting path as runtime errors.
		If iError Then
			Err.Raise(vbObjectError + 6201)
		End If

Exit_Renamed: 
		
		On Error Resume Next
		' The exit label is reached on success and after an error, so the cursor is reset to the
		' default on both paths.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
Err_Renamed: 
		
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "btnPrint_Click()",  ,  ,  ,  , gWarningLevel)
		gErrObj.AddlText = ""
		gErrObj.MsgBox_Renamed()
		gErrObj.LogError()
		gErrObj.Clear()
		
		Resume Exit_Renamed
		
	End Sub
	
	
	Private Sub btnSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelect.Click
		
		On Error GoTo Err_Renamed
		
		Dim iLoop_Renamed As Short
		
		For iLoop_Renamed = 0 To lstReports.Items.Count - 1
			lstReports.SetItemChecked(iLoop_Renamed, True)
		Next 
		
		lstReports.SelectedIndex = -1
		
Exit_Renamed: 
		
		On Error Resume Next
		Exit Sub
		
Err_Renamed: 
		
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "btnSelect_Click()",  ,  ,  ,  , gWarningLevel)
		gErrObj.AddlText = ""
		gErrObj.MsgBox_Renamed()
		gErrObj.LogError()
		gErrObj.Clear()
		
		Resume Exit_Renamed
		
	End Sub
	
	
	Private Sub frmPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		On Error GoTo Err_Renamed
		
		Dim iLoop_Renamed As Short
		
        Me.Text = ReportText(980)

        Me.btnSelect.Text = ReportText(982)
        Me.btnClear.Text = ReportText(983)
        Me.btnPrint.Text = ReportText(984)
        Me.btnExport.Text = ReportText(990)
        Me.btnClose.Text = ReportText(985)
        sbPrint.Text = ReportText(988)

        btnSelect.Enabled = True
        btnClear.Enabled = True
        btnPrint.Enabled = True
        btnExport.Enabled = True
        btnClose.Enabled = True
        lstReports.Enabled = True

        ' The collection is 1-based, while list indexes start at 0.
        For iLoop_Renamed = 1 To gcolMasterReports.Count
            ' Only the last item is tested: if its text equals gsListName, gsSecPasscode is shown
            ' in its place.
            If iLoop_Renamed = gcolMasterReports.Count And ReportText(gcolMasterReports.Item(iLoop_Renamed).mlListText_ID) = gsListName Then
                lstReports.Items.Add(gsSecPasscode)
            Else
                lstReports.Items.Add(ReportText(gcolMasterReports.Item(iLoop_Renamed).mlListText_ID))
            End If
        Next
        ' Centres the form and moves only X and Y; for example, a 1920-pixel screen and a
        ' 400-pixel form give X = 760.
        SetBounds(CInt(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Width)) / 2)), CInt(VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Height)) / 2)), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        
Exit_Renamed: 
		
		On Error Resume Next
		Exit Sub
		
Err_Renamed: 
		
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "Form_Load()",  ,  ,  ,  , gWarningLevel)
		gErrObj.AddlText = ""
		gErrObj.MsgBox_Renamed()
		gErrObj.LogError()
		gErrObj.Clear()
		
		Resume Exit_Renamed
		
	End Sub
End Class
