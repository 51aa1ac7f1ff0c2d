Friend Class frmFile
	Inherits System.Windows.Forms.Form

#Region "Declarations"
	
	Private Const mcMODULE_NAME As String = "frmFile"

	Public FileDrive As String
	Public FileDir As String
	Private msFileName As String
	Public FilePrefix As String
	Public FileExtension As String
	Public FileFormat As modGlobals.ExportFormats
	
	Public ApplyEnabled As Boolean
	Public ApplyToAll As Boolean
	
	Private mlModalResult As Integer
	Private mlMousePointer As System.Windows.Forms.Cursor
#End Region

#Region "Upgrade Support"
	''' <summary>
	''' Default instance kept for VB6-style access. DefInstance builds a new one whenever the old
	''' one is missing or disposed.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmFile
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		' Only the first instance becomes the default: one built by DefInstance, or the start-up
		' form if this class is the entry point type. The Catch ignores failures such as an
		' assembly with no entry point.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Public Shared Property DefInstance() As frmFile
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmFile()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmFile)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
#Region "Event Handlers"
	
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		
		Me.Close()
		
	End Sub
	
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		
		Dim bMatch As Boolean
		Dim bPathOK As Boolean
		Dim asInvalidChars() As String
		Dim lCount As Integer
		
		Try
			' Ten characters, indexes 0 to 9. Adding a character needs a larger ReDim bound.
			ReDim asInvalidChars(9)
			'Read in list of invalid characters
			asInvalidChars(0) = ","
			asInvalidChars(1) = "\"
			asInvalidChars(2) = "/"
			asInvalidChars(3) = ":"
			asInvalidChars(4) = "*"
			asInvalidChars(5) = "?"
			asInvalidChars(6) = ControlChars.Quote
			asInvalidChars(7) = "<"
			asInvalidChars(8) = ">"
			asInvalidChars(9) = "|"
			
			' Must have a valid filename
			bMatch = False
			' InStr returns the 1-based position or 0, so any hit counts as True. Exit For gives a
			' single message. An empty name passes this check.
			For lCount = 0 To UBound(asInvalidChars)
				If InStr(txtFileName.Text, asInvalidChars(lCount)) Then
					MsgBox("Invalid filename.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Save Report As")
					bMatch = True
					Exit For
				End If
			Next 
			
			If bMatch = False Then
				' Must have a valid path
				bPathOK = False
				' With no folder chosen, the drive itself is checked instead.
				If lstDir.Path = "" Then
					bPathOK = CheckPathExist(lstDrive.Drive)
				Else
					bPathOK = CheckPathExist(lstDir.Path)
				End If
				' Hiding ends ShowDialog without disposing the form, so the caller can still read
				' FileName, ModalResult and the public fields.
				If bPathOK = True Then
					'Cleanup before leaving this form
					mlModalResult = System.Windows.Forms.DialogResult.OK
					msFileName = txtFileName.Text
					ApplyToAll = (ckbApplyAll.CheckState = CheckState.Checked)
					FileDir = lstDir.Path
					lstFileName.Pattern = "*.*"
					' Saved again so the Closed handler restores the cursor the caller had.
					mlMousePointer = System.Windows.Forms.Cursor.Current
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
					Me.Visible = False
				Else
					MsgBox("The directory entered does not exist.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Save Report As")
					' reset the value of bpathOK so that we can check if the path exist on the next iteration
					bPathOK = False
				End If
			End If
		Catch
			modErrorHandler.ErrCheck()
			Me.Close()
		End Try
		
	End Sub
	
	
	Private Sub cboFormat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFormat.SelectedIndexChanged
		
		Dim eOldFormat As modGlobals.ExportFormats
		Dim lCharPos As Integer
		
		Try
			eOldFormat = FileFormat
			' SelectedIndex is taken directly as the format, so the combo items must stay in
			' ExportFormats order as added in Load.
			FileFormat = cboFormat.SelectedIndex
			
			Select Case FileFormat
				Case modGlobals.ExportFormats.eCrystalSeparateValue
					FileExtension = ".BTF"
					lstFileName.Pattern = "*.btf"
				Case modGlobals.ExportFormats.eExcelDataOnly
					FileExtension = ".XLS"
					lstFileName.Pattern = "*.xls"
				Case modGlobals.ExportFormats.eExcelFormatted
					FileExtension = ".XLS"
					lstFileName.Pattern = "*.xls"
				Case modGlobals.ExportFormats.eAdobeAcrobat
					FileExtension = ".PDF"
					lstFileName.Pattern = "*.pdf"
				Case modGlobals.ExportFormats.eCharSeparatedValue
					FileExtension = ".CSV"
					lstFileName.Pattern = "*.csv"
				Case modGlobals.ExportFormats.eWordProcessor
					FileExtension = ".DOC"
					lstFileName.Pattern = "*.*"
				Case modGlobals.ExportFormats.eHTML3
					FileExtension = ".HTM"
					lstFileName.Pattern = "*.htm"
				Case modGlobals.ExportFormats.eHTML4
					FileExtension = ".HTM"
					lstFileName.Pattern = "*.htm"
			End Select
			
			
			' Everything from the first dot on is dropped. On a format change the new extension is
			' appended, so "Sales.Q1.BTF" switched to Excel gives "Sales.XLS". When FileFormat
			' already matched, the extension is only stripped, so "Sales.BTF" gives "Sales". Names
			' with no dot are left unchanged.
			lCharPos = InStr(Me.txtFileName.Text, ".")
			If lCharPos > 0 Then
				If eOldFormat <> FileFormat Then
					' remove the extension from the string, as it would have still been the old extension
					msFileName = Microsoft.VisualBasic.Compatibility.VB6.Format(Microsoft.VisualBasic.Left(Me.txtFileName.Text, lCharPos - 1)) & FileExtension
				Else
					' remove the extension from the string, as it would have still been the old extension
					msFileName = Microsoft.VisualBasic.Left(txtFileName.Text, lCharPos - 1)
				End If
				
				Me.txtFileName.Text = msFileName
			End If
		Catch
			modErrorHandler.ErrCheck()
			Me.Close()
		End Try
	End Sub
	
	
	Private Sub frmFile_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		
		System.Windows.Forms.Cursor.Current = mlMousePointer
		
	End Sub
	
	
	Private Sub frmFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		
		Dim Name As String
		
		Try
			
			' Restored by the Closed handler.
			mlMousePointer = System.Windows.Forms.Cursor.Current
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			
			' Stays Cancel unless Save passes both checks, so closing by any other route reports
			' Cancel.
			mlModalResult = System.Windows.Forms.DialogResult.Cancel
			
			' Item N carries ItemData N. The format handler depends on this order.
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.Crystal)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, modGlobals.ExportFormats.eCrystalSeparateValue, modGlobals.ExportFormats.eCrystalSeparateValue)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.Excel_Data)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 1, modGlobals.ExportFormats.eExcelDataOnly)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.Excel_Formatted)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 2, modGlobals.ExportFormats.eExcelFormatted)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.Adobe_Acrobat)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 3, modGlobals.ExportFormats.eAdobeAcrobat)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.CharSep)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 4, modGlobals.ExportFormats.eCharSeparatedValue)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.Word_Processor)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 5, modGlobals.ExportFormats.eWordProcessor)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.HTML_3_2)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 6, modGlobals.ExportFormats.eHTML3)
			Microsoft.VisualBasic.Compatibility.VB6.AddItem(cboFormat, My.Resources.HTML_4_0)
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, 7, modGlobals.ExportFormats.eHTML4)
			
			'Set up the default format as Crystal
			Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cboFormat, modGlobals.ExportFormats.eCrystalSeparateValue, modGlobals.ExportFormats.eCrystalSeparateValue)
			cboFormat.SelectedIndex = modGlobals.ExportFormats.eCrystalSeparateValue
			FileFormat = modGlobals.ExportFormats.eCrystalSeparateValue
			
			'Set up the displayed filename so that it follows the report
			'the user picks from the report list
			lstFileName.Path = frmPegasusMain.DefInstance.RunTimePath
			lstDir.Path = frmPegasusMain.DefInstance.RunTimePath
			
			' Set up the default filename to be the report name with the appropriate extension
			Name = modGlobals.gsCurrentReportFilename & FileExtension
			' Text from the character before the first "(" is cut and ".btf" appended, so "Sales
			' (Q1).BTF" gives "Sales.btf". Trailing spaces before the bracket are trimmed.
			If InStr(Name, "(") Then
				Name = RTrim(Microsoft.VisualBasic.Left(Name, InStr(Name, "(") - 1)) & ".btf"
			End If
			txtFileName.Text = Name
			
			' ApplyEnabled must be set before the form loads. When it is True, Apply To All also
			' starts checked.
			ckbApplyAll.Enabled = ApplyEnabled
			If ApplyEnabled Then
				ckbApplyAll.CheckState = CheckState.Checked
			End If
		Catch
			modErrorHandler.ErrCheck()
			Me.Close()
		End Try
		
	End Sub
#End Region
	
#Region "Property Procedures"
	
	''' <summary>
	''' The setter stores the result of ValidateFilename, not the raw value.
	''' </summary>
	Public Property FileName() As String
		Get
			' Return the name to the caller so we can set the export report file name
			FileName = msFileName
		End Get
		Set(ByVal Value As String)
			' Validate the filename
			msFileName = ValidateFilename(Value)
		End Set
	End Property
	
	''' <summary>
	''' DialogResult.OK only after a successful Save, otherwise Cancel.
	''' </summary>
	Public ReadOnly Property ModalResult() As Integer
		Get
			' Return the modal result to the caller
			ModalResult = mlModalResult
		End Get
	End Property
	
#End Region
End Class
