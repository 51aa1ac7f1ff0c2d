Option Strict Off
Option Explicit On

Imports System.IO

Namespace Global.ErrorObject
    ''' <summary>
    ''' The error of the moment: Add records it, MsgBox_Renamed shows it, LogError appends it to
    ''' AppErrorFile and Clear forgets it.
    ''' </summary>
    Public Class clsErrorObject
        Public AppName As String
        Public AppVersion As String
        Public AppErrorFile As String
        Public WarningLevel As Short
        Public AddlText As String

        Private msNumber As String
        Private msDescription As String
        Private msWhere As String
        Private mdtWhen As Date

        ''' <summary>
        ''' Records the error; without a description the one of the error being handled is kept.
        ''' The callers pass the number, date, time, module, procedure and warning level; Detail1
        ''' to Detail4 are passed by none.
        ''' </summary>
        Public Sub Add(ByVal Number As Object, Optional ByVal Source As Object = Nothing, Optional ByVal Description As Object = Nothing,
                       Optional ByVal HelpFile As Object = Nothing, Optional ByVal ErrDate As Object = Nothing, Optional ByVal ErrTime As Object = Nothing,
                       Optional ByVal HelpContext As Object = Nothing, Optional ByVal ModuleName As Object = Nothing, Optional ByVal ProcName As Object = Nothing,
                       Optional ByVal Detail1 As Object = Nothing, Optional ByVal Detail2 As Object = Nothing, Optional ByVal Detail3 As Object = Nothing,
                       Optional ByVal Detail4 As Object = Nothing, Optional ByVal Level As Object = Nothing)
            msNumber = CStr(Number)
            msDescription = If(Description Is Nothing, Err.Description, CStr(Description))
            msWhere = ModuleName & "." & ProcName
            mdtWhen = If(ErrDate Is Nothing, Now, CDate(ErrDate).Add(CDate(ErrTime).TimeOfDay))
        End Sub

        Private ReadOnly Property Message() As String
            Get
                Return "Error " & msNumber & " in " & msWhere & ": " & msDescription & If(AddlText = "", "", " " & AddlText)
            End Get
        End Property

        Public Sub MsgBox_Renamed()
            MessageBox.Show(Message, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub LogError()
            File.AppendAllText(AppErrorFile, mdtWhen.ToString("yyyy-MM-dd HH:mm:ss") & " " & AppName & " " & AppVersion & " " & Message & vbCrLf)
        End Sub

        Public Sub Clear()
            msNumber = ""
            msDescription = ""
            msWhere = ""
            AddlText = ""
        End Sub
    End Class
End Namespace
