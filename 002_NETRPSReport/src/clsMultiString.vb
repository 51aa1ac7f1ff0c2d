Option Strict Off
Option Explicit On

Imports System.IO

Namespace Global.NET_MultiString
    ''' <summary>
    ''' The report texts by id, read from the string table MultiString.txt embedded in this
    ''' assembly (one language).
    ''' </summary>
    Public Class clsMultiString
        Private Const LANGUAGE_ID As String = "1033"
        Private ReadOnly mTexts As New Dictionary(Of Short, String)

        Public Sub New()
            Using reader As New StreamReader(GetType(clsMultiString).Assembly.GetManifestResourceStream("NET_RPSReport.MultiString.txt"))
                Do While reader.Peek() >= 0
                    Dim sLine As String = reader.ReadLine()
                    Dim iTab As Integer = sLine.IndexOf(vbTab)
                    If iTab > 0 And Not sLine.StartsWith("#") Then mTexts(CShort(sLine.Substring(0, iTab))) = sLine.Substring(iTab + 1)
                Loop
            End Using
        End Sub

        Public Function GetLanguageID() As String
            Return LANGUAGE_ID
        End Function

        ''' <summary>
        ''' The text of the id, or an empty string for an id the table does not hold.
        ''' </summary>
        Public Function GetMultiStringBASE(ByVal Index As Short) As String
            Dim sText As String = Nothing
            Return If(mTexts.TryGetValue(Index, sText), sText, "")
        End Function
    End Class
End Namespace
