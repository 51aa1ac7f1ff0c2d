' Keeps one shared default instance of the print form, created on demand, and connects the form's
' load and button events to their handlers.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GlobalSettings.Constants

Partial Friend Class frmPrint
	Inherits System.Windows.Forms.Form
	
	Public Sub New()
		MyBase.New()
		' The first instance becomes the default only while DefInstance is building it, or when
		' this form's type declares the program's entry point; any error from that check is
		' ignored.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
		AddHandler Me.Load, AddressOf frmPrint_Load
		AddHandler btnPrint.Click, AddressOf btnPrint_Click
		AddHandler btnClear.Click, AddressOf btnClear_Click
		AddHandler btnSelect.Click, AddressOf btnSelect_Click
	End Sub
	
	Public Shared Property DefInstance() As frmPrint
		Get
			' A closed and disposed default is replaced, so the next request gets a fresh form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' Setting this flag lets the constructor register the new instance as the default.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmPrint
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmPrint)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub
	
	Private Sub btnExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExport.Click
		
	End Sub

End Class
