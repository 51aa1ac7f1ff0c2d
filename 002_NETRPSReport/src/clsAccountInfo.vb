Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports BRATEZA.GlobalSettings

''' <summary>
''' The account details of one panel, read by GetAccountInfo from the program's database: the
''' panel's row in Panel and its panel type's row in Panels. Title and the custom texts are set by
''' the reports.
''' </summary>
Public Class clsAccountInfo
    Public PanelGUID As String
    ''' <summary>
    ''' "---" (no account, as for the system note) until GetAccountInfo loads a panel.
    ''' </summary>
    Public AccountName As String = "---"
    Public AccountNumber As String
    Public Address As String
    Public Contact As String
    Public VoicePhone As String
    Public DataPhone As String
    Public PanelTypeID As Integer
    Public PanelTypeName As String
    Public Family As PanelFamilies
    ''' <summary>
    ''' The PIF type, "Assembly.Type"; the assembly is loaded from the program's folder.
    ''' </summary>
    Public PIFDefinition As String
    ''' <summary>
    ''' The PEG definition file, in the PEGDefDir folder.
    ''' </summary>
    Public PEGDefinition As String
    Public Title As String
    Public CustomText1 As String
    Public CustomText2 As String
    Public CustomText3 As String
    Public DefaultCustomText1 As String
    Public DefaultCustomText2 As String
    Public DefaultCustomText3 As String

    ''' <summary>
    ''' Loads the details of the panel; 0, ERR_INIT_ACCT_INFO for a panel the database does not
    ''' hold, or the number of the error met.
    ''' </summary>
    Public Function GetAccountInfo(ByVal sPanelGUID As String) As Integer
        Try
            Using con As New SqlConnection(CGlobalSettings.GetServerDBConnectString())
                con.Open()
                Dim cmd As New SqlCommand("SELECT p.Name, p.AccountNumber, p.Address, p.Contact, p.VoicePhone, p.DataPhone, t.PanelTypeID, " &
                                          "t.PanelTypeName, t.Family, t.PIFDefinition, t.PEGDefinition FROM Panel p " &
                                          "INNER JOIN Panels t ON t.PanelTypeID = p.paneltype WHERE p.GUID = @guid", con)
                cmd.Parameters.AddWithValue("@guid", If(sPanelGUID, ""))
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    If Not rdr.Read() Then Return ERR_INIT_ACCT_INFO
                    PanelGUID = sPanelGUID
                    AccountName = "" & rdr("Name")
                    AccountNumber = "" & rdr("AccountNumber")
                    Address = "" & rdr("Address")
                    Contact = "" & rdr("Contact")
                    VoicePhone = "" & rdr("VoicePhone")
                    DataPhone = "" & rdr("DataPhone")
                    PanelTypeID = CInt(rdr("PanelTypeID"))
                    PanelTypeName = "" & rdr("PanelTypeName")
                    Family = CInt(rdr("Family"))
                    PIFDefinition = "" & rdr("PIFDefinition")
                    PEGDefinition = "" & rdr("PEGDefinition")
                End Using
            End Using
            Return 0
        Catch ex As Exception
            Return Err.Number
        End Try
    End Function
End Class
