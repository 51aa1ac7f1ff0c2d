Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
''' <summary>
''' Modal yes/no box for overwriting an existing file. The caller reads ModalResult after the form
''' closes.
''' </summary>
Friend Class frmYesNo
	Inherits System.Windows.Forms.Form

	'
	'* This form is responsible for displaying a customized msgbox to the user.  It returns
	'* a vbYes, vbNo, vbCancel constant.
	'*
	Private Const mcMODULE_NAME As String = "frmYesNo"

	''' <summary>
	''' Holds a MsgBoxResult value. Form_Initialize_Renamed sets it to Cancel, so it stays Cancel if
	''' the form closes without either button.
	''' </summary>
	Private mlModalResult As Integer

    Private Shared m_vb6FormDefInstance As frmYesNo
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As frmYesNo
        Get
            ' A disposed form cannot be shown again, so a closed instance is replaced with a new
            ' one instead of being reused.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Tells the constructor that this new form is the default instance being created.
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

        mlModalResult = MsgBoxResult.No
        Me.Close()

    End Sub

    Private Sub btnYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnYes.Click

        mlModalResult = MsgBoxResult.Yes
        Me.Close()

    End Sub

    '
    '* Sets up the initial form variables
    '*
    Private Sub Form_Initialize_Renamed()

        mlModalResult = MsgBoxResult.Cancel

    End Sub

    Private Sub frmYesNo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Captions come from ReportText when the form loads and replace the designer text.
        Me.Text() = modReporterFunctions.ReportText(931)
        Me.lblMessage.Text() = modReporterFunctions.ReportText(932)
        Me.btnYes.Text() = modReporterFunctions.ReportText(933)
        Me.btnNo.Text() = modReporterFunctions.ReportText(934)

    End Sub

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when the assembly has no entry point. The empty Catch
                ' keeps that from stopping construction.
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

        'Add any initialization after the InitializeComponent() call
        Form_Initialize_Renamed()

    End Sub

End Class
