Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmFile
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmFile
	Private Shared m_InitializingDefInstance As Boolean

	Private Const mcMODULE_NAME As String = "frmFile"
	
	Public FileDrive As String
	Public FileDir As String
	Private msFileName As String

	Private mlModalResult As Integer

	Public Sub New()
		MyBase.New()
		' Outside DefInstance, only the first instance of the start-up form becomes the default
		' instance.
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

	''' <summary>
	''' Created on first use and recreated after the form is disposed. The initializing flag makes
	''' the constructor register the new instance as the default.
	''' </summary>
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

	Public ReadOnly Property ModalResult() As Integer
		Get
			ModalResult = mlModalResult
		End Get
	End Property
	
	Public Property FileName() As String
		Get
			
			FileName = msFileName
			
		End Get
		Set(ByVal Value As String)
			
			' Every value stored here passes through ValidateFilename.
			msFileName = ValidateFilename(Value)
			
		End Set
	End Property
	
	Public FilePrefix As String
	Public FileExtension As String
	Public FileFormat As ExportFormats
	
	Public ApplyEnabled As Boolean
	Public ApplyToAll As Boolean
	
	Private mlMousePointer As System.Windows.Forms.Cursor
	
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click


		'UPGRADE_WARNING: Couldn't resolve default property of object ckbApplyAll.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error Resume Next

		' ApplyToAll is recorded even on Cancel. CheckState 1 is Checked.
		If ckbApplyAll.CheckState = 1 Then
			ApplyToAll = True
		Else
			ApplyToAll = False
		End If
		
		mlModalResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()


	End Sub

	''' <summary>
	''' Save succeeds only when SaveFile leaves ModalResult at OK. An error number from SaveFile is
	''' raised again, so HandleError stores that number in ModalResult and the form stays open. A
	''' declined overwrite also leaves the form open. A blank or all-space name only returns focus
	''' to the text box.
	''' </summary>
	Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
		On Error GoTo HandleError

		Dim lStatus As Integer


		If Me.txtFileName.Text.Trim <> "" Then
			lStatus = SaveFile()
			If lStatus Then
				Err.Raise(lStatus)
			End If
			If mlModalResult = System.Windows.Forms.DialogResult.OK Then
				' The format index is written to the registry only after a confirmed save with the
				' box ticked. frmFile_Load reads it back.
				If ckbApplyAll.CheckState = 1 Then
					ApplyToAll = True
					'UPGRADE_WARNING: Couldn't resolve default property of object WriteToRegistry(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					WriteToRegistry("RPS", "Setup", "ReportFormat", CStr(cboFormat.SelectedIndex))
				Else
					ApplyToAll = False
				End If
				Me.Close()
			End If
		Else
			txtFileName.Focus()
		End If
		
HandleErrorContinue: 
		On Error Resume Next
		
		Exit Sub
HandleError: 
		mlModalResult = Err.Number
		Resume HandleErrorContinue
	End Sub

	Private Sub cboFormat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboFormat.SelectedIndexChanged


		'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error Resume Next

		' The file list shows only files of the chosen format. An index that matches no format
		' gives "*.err".
		lstFileName.Pattern = "*" & GetFileExtension(cboFormat.SelectedIndex)

	End Sub

	Private Sub frmFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


		Dim i As Short

		On Error GoTo HandleError

		mlMousePointer = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


		Me.Text = ReportText(961)

		lblFileName.Text = ReportText(962)
		lblFormat.Text = ReportText(965)

		btnSave.Text = ReportText(963)
		btnCancel.Text = ReportText(964)

		ckbApplyAll.Text = ReportText(966)


		'UPGRADE_WARNING: Couldn't resolve default property of object ckbApplyAll.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		ckbApplyAll.CheckState = 0


		'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2AE4047"'
		If Dir(FileDrive, FileAttribute.Volume) <> "" Then
			lstDrive.Drive = FileDrive
		End If

		' If FileDir does not exist, the list starts at the selected drive. The file list always
		' follows the directory list.
		If Dir(FileDir, FileAttribute.Directory) <> "" Then
			lstDir.Path = FileDir
		Else
			lstDir.Path = lstDrive.Drive
		End If

		lstFileName.Path = lstDir.Path
		If Dir(lstFileName.Path & "\" & FileName) <> "" Then
			lstFileName.FileName = FileName
		Else
			lstFileName.FileName = ""
		End If

		txtFileName.Text = FileName


		' Items are inserted in index order, and SelectedIndex is used directly as an
		' ExportFormats value. The list order must therefore match the numeric order of
		' ExportFormats.
		With cboFormat
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.AddItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.Items.Insert(0, ReportText(992))
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.AddItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.Items.Insert(1, ReportText(993))
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.AddItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.Items.Insert(2, ReportText(994))
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.AddItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.Items.Insert(3, ReportText(995))
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.AddItem(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			.Items.Insert(4, ReportText(997))
		End With
		
		'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		cboFormat.SelectedIndex = FileFormat
		lstFileName.Pattern = "*" & GetFileExtension(FileFormat)
		'UPGRADE_WARNING: Couldn't resolve default property of object ReadFromRegistry(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		i = CShort(ReadFromRegistry("RPS", "Setup", "ReportFormat", "-1"))

		' A stored index of 0 or more ticks Apply To All and replaces the caller's FileFormat as
		' the selection. A stored -1 selects the first format.
		If i >= 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object ckbApplyAll.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ckbApplyAll.CheckState = 1
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object ckbApplyAll.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			ckbApplyAll.CheckState = 0
		End If

		If i = - 1 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			cboFormat.SelectedIndex = 0
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			cboFormat.SelectedIndex = CInt(i)
		End If
		
HandleErrorContinue: 
		On Error Resume Next

		' Set last, so that closing without a successful Save reports Cancel.
		mlModalResult = System.Windows.Forms.DialogResult.Cancel

		Exit Sub
		
HandleError: 
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "Form_Load()", , , , , gWarningLevel) : gErrObj.LogError()
		Resume Next
	End Sub
	
	Private Sub frmFile_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		On Error Resume Next
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
		
	End Sub
	
	Private Sub lstDir_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDir.Change


		On Error Resume Next

		lstFileName.Path = lstDir.Path


	End Sub

	Private Sub lstDrive_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDrive.SelectedIndexChanged


		On Error Resume Next

		lstDir.Path = lstDrive.Drive


	End Sub

	Private Sub lstFileName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstFileName.SelectedIndexChanged


		On Error Resume Next

		' Clicking an existing file copies its name into the text box, so saving over it goes
		' through the overwrite prompt.
		txtFileName.Text = lstFileName.FileName

	End Sub

	Private Function SaveFile() As Integer


		Dim strFile As String
		Dim tempForm As frmYesNo
		On Error GoTo HandleError

		FileDrive = lstDrive.Drive
		FileDir = lstDir.Path

		FilePrefix = ValidateFilename(txtFileName.Text.Trim)

		'UPGRADE_WARNING: Couldn't resolve default property of object GetFileExtension(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		FileExtension = GetFileExtension(cboFormat.SelectedIndex)
		'UPGRADE_WARNING: Couldn't resolve default property of object cboFormat.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		FileFormat = cboFormat.SelectedIndex

		' Drops a typed extension that matches the chosen format, ignoring case, so it is not
		' doubled. For example, "Sales.PDF" with PDF chosen becomes "Sales.pdf", but "Sales.xls"
		' with PDF chosen becomes "Sales.xls.pdf". A name of four characters or fewer is never
		' stripped.
		If Len(FilePrefix) > 4 Then
			If UCase(VB.Right(FilePrefix, 4)) = UCase(FileExtension) Then
				FilePrefix = Mid(FilePrefix, 1, Len(FilePrefix) - 4)
			End If
		End If

		FileName = FilePrefix & FileExtension

		' A drive root such as "C:\" already ends in a backslash, so none is added.
		If VB.Right(lstFileName.Path, 1) <> "\" Then
			strFile = lstFileName.Path & "\" & FileName
		Else
			strFile = lstFileName.Path & FileName
		End If


		'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DDEF2AE4047"'
		If Dir(strFile) <> "" Then
			
			If MessageBox.Show("The filename you have specified already exists.  Do you wish to overwrite the existing file?",
                               "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
				mlModalResult = System.Windows.Forms.DialogResult.OK
			Else
				mlModalResult = System.Windows.Forms.DialogResult.Cancel

				' When the user declines the overwrite, the bare prefix goes back into the text
				' box, fully selected for retyping. ModalResult stays Cancel, so btnSave_Click
				' does not close the form.
				Me.txtFileName.Text = FilePrefix

				With Me.txtFileName
					.SelectionStart = 0
					.SelectionLength = Len(.Text)
					.Focus()
				End With
			End If
		Else
			mlModalResult = System.Windows.Forms.DialogResult.OK
		End If
		
HandleErrorContinue: 
		On Error Resume Next
		tempForm = Nothing
		
		Exit Function
		
HandleError: 
		SaveFile = Err.Number
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "SaveFile()", , , , , gWarningLevel) : gErrObj.MsgBox_Renamed() : gErrObj.LogError()
		Resume HandleErrorContinue
		
	End Function

	''' <summary>
	''' Unknown formats, including -1 for no selection, map to ".err" rather than raising an error.
	''' </summary>
	Private Function GetFileExtension(ByRef eFormat As ExportFormats) As String

		On Error GoTo HandleError


		Select Case eFormat

			Case ExportFormats.efExcel
				GetFileExtension = ".xls"

			Case ExportFormats.efHTML
				GetFileExtension = ".htm"

			Case ExportFormats.efPDF
				GetFileExtension = ".pdf"

			Case ExportFormats.efRTF
				GetFileExtension = ".rtf"

			Case ExportFormats.efWord
				GetFileExtension = ".doc"

			Case Else
				GetFileExtension = ".err"

		End Select

HandleErrorContinue: 
		On Error Resume Next

		Exit Function

HandleError: 
		GetFileExtension = ".err"
		gErrObj.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "GetFileExtension()", , , , , gWarningLevel) : gErrObj.MsgBox_Renamed() : gErrObj.LogError()
		Resume HandleErrorContinue
	End Function
End Class
