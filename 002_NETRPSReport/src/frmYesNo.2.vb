''' <summary>
''' Modal yes/no confirmation form whose caption, message and button labels are loaded as report
''' text on Load. ModalResult is set to vbCancel during construction. It becomes vbYes or vbNo when
''' the matching button closes the form, so a form closed any other way reports vbCancel.
''' DefInstance creates a shared default instance on demand and creates a new one after the old one
''' is disposed.
''' </summary>
Friend Class frmYesNo
	Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmYesNo
    Private Shared m_InitializingDefInstance As Boolean

    Const mcMODULE_NAME As String = "frmYesNo"

	Private mlModalResult As Integer

	'UPGRADE_NOTE: Form_Initialize は Form_Initialize_Renamed にアップグレードされました。
	Public Sub New()
		MyBase.New()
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
        Form_Initialize_Renamed()
    End Sub

    Public Shared Property DefInstance() As frmYesNo
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag tells the constructor to register the new form as the default instance
                ' before it is assigned here.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmYesNo()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmYesNo)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public ReadOnly Property ModalResult() As Integer
        Get
            ModalResult = mlModalResult
        End Get
    End Property

	Private Sub btnNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNo.Click

		mlModalResult = vbNo
		Me.Close()

	End Sub

	Private Sub btnYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnYes.Click

		mlModalResult = vbYes
		Me.Close()

	End Sub

	Private Sub Form_Initialize_Renamed()

		mlModalResult = vbCancel

	End Sub

	Private Sub frmYesNo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		' Texts 931 to 934 are read again on every Load, so a recreated default instance gets them
		' too.
		Me.Text = modReporterFunctions.ReportText(931)
		lblMessage.Text = modReporterFunctions.ReportText(932)
		btnYes.Text = modReporterFunctions.ReportText(933)
		btnNo.Text = modReporterFunctions.ReportText(934)

	End Sub

End Class
