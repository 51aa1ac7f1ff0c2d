' Keeps the shared localization state: a multi-string object and its language ID. InitMultiString
' creates the object and records the language ID, returning 0 on success or the error number after
' reporting it. GetMultiString creates the object if needed, then looks up a string by index.
Option Strict Off
Option Explicit On

Module modLocalize
	
	'------------------------------------------------------------------------------------------
	'--- The following module contains references to the Localization objects and global
	'--- variables.
	'------------------------------------------------------------------------------------------
	
    Private Const mcMODULE_NAME As String = "modLocalize"
	
	''' <summary>
	''' Either function can create this, so lookups work without InitMultiString, but only
	''' InitMultiString sets gLanguageID.
	''' </summary>
	Public gString As NET_MultiString.clsMultiString
    Public gLanguageID As String
	
	
	'------------------------------------------------------------------------------------------
	'--- The function sets up the multi-language string objects.
	'------------------------------------------------------------------------------------------
    Public Function InitMultiString() As Integer
        On Error GoTo PROC_ERR

        '--- Create multi-string object.
        gString = New NET_MultiString.clsMultiString
        gLanguageID = gString.GetLanguageID()

PROC_EXIT:
        Exit Function

PROC_ERR:
        ' A successful run falls through to PROC_EXIT and returns the Integer default of 0.
        InitMultiString = Err.Number
        With gErrObj
            .Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "InitMultiString()", , , , , gWarningLevel)
            .AddlText = ""
            .MsgBox_Renamed()
            .LogError()
        End With
        Resume PROC_EXIT
    End Function


    ' Added Def of GetMultiString()
	Function GetMultiString(ByVal Index As Short) As String
		On Error GoTo PROC_ERR
		If gString Is Nothing Then
            gString = New NET_MultiString.clsMultiString
		End If
		If Not gString Is Nothing Then GetMultiString = gString.GetMultiStringBASE(Index)
		
PROC_EXIT: 
		Exit Function
PROC_ERR: 
		' Unlike InitMultiString, this logs the error without a message box, and the result stays
		' Nothing.
		With gErrObj
            .Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "GetMultiString()", , , , , gWarningLevel)
            .AddlText = ""
            .LogError()
        End With
		Resume PROC_EXIT
		Resume
	End Function
	
End Module
