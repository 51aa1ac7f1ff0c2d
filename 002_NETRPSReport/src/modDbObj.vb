Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' One shared copy of this module's state serves the whole program; gDbObj and DB_STRING stay
''' Nothing until something assigns them.
''' </summary>
Module modDbObj

    '----------------------------------------------------------------------------------------------------
    Private Const mcMODULE_NAME As String = "modDbObj"
    '----------------------------------------------------------------------------------------------------
    Private Const SUCCESS As Short = 0


    '=============================================================================
    '/**
    ' *      CLASSES AND TYPES
    ' *
    ' */
    '  The following defines are concerned with the second param to the open command
    '  I purposely did not want to increase the exposure of our class by moving the following
    '  into the class (objDbObj) like ACCESS (acCmd000)
    '  -----------------------------------------------------------------
    ' TYPICALLY FOR READ ONLY (INITIAL ACCESS)
    Public Const ssdbOpenTable              As Short = 1
    ''' <summary>
    ''' These values overlap the lock flags below (Dynaset 2 = DenyRead 2, Snapshot 4 = ReadOnly 4),
    ''' so keep each group in its own argument rather than Or-ing them together.
    ''' </summary>
    Public Const ssdbOpenDynaset            As Short = 2
    Public Const ssdbOpenSnapshot           As Short = 4
    '  ----------------------------------------------------------------
    '
    ' TOTALY WRITE ACCESS
    Public Const ssdbReadWrite              As Short = 0
    ''' <summary>
    ''' ReadWrite is 0, so Or-ing it changes nothing; read-write means no other flag is set.
    ''' </summary>
    Public Const ssdbAppendOnly             As Short = 8
    '  ----------------------------------------------------------------
    '
    ' RECORD LEVEL LOCKS
    Public Const ssdbConsistent             As Short = 32
    '
    ' Table level locks
    Public Const ssdbDenyRead               As Short = 2
    Public Const ssdbDenyWrite              As Short = 1
    ' An ADO extension that allow you to execute an SQL statement w/o having to create
    '   an ADO recordset
    ' WARNING:  This will expect you to when you do this to pass no ADO recordset,
    ' but a Connection Object (can actually do it without a connection object, but
    ' it creates it on the fly -- so its best to specify what you want).
    Public Const ssdbExecDirect             As Short = 2048
    ''' <summary>
    ''' These are distinct powers of two and combine with Or; FailOnError Or SeeChanges gives 128 +
    ''' 512 = 640.
    ''' </summary>
    Public Const ssdbFailOnError            As Short = 128
    Public Const ssdbForwardOnly            As Short = 256
    Public Const ssdbInconsistent           As Short = 16
    Public Const ssdbReadOnly               As Short = 4
    Public Const ssdbRunAsync               As Short = 1024
    Public Const ssdbSeeChanges             As Short = 512
    Public Const ssdbSQLPassThrough         As Short = 64

    '----------------------------------------------------------------------------------------------------
    Private DB_USER_NAME As String
    Private DB_USER_PWD As String
    Private mDListLocal As String
    Private mDListNet As String
    Public gDbObj As dbObj.clsDListClass

    '   Constants for the retrys
    Public Const NO_ACTION As Short = 0
    Public Const RETRY_CANCEL As Short = 2

    Public Const DB_STRING_1 As String = "DB_PASSWORD_PLACEHOLDER"
    Public Const DB_STRING_2 As String = "'" & vbCrLf & Chr(3) & "DB_PASSWORD_PLACEHOLDER" & Chr(2) & "'"
    Public DB_STRING As String

    ''' <summary>
    ''' The report database (Master_Report, Sub_Report, PANELNOTES, CustomTextDetails) in the
    ''' gPIFDataDir folder.
    ''' </summary>
    Private Const REPORT_DB As String = "RPSReports.db"

    ''' <summary>
    ''' Opens the report database that holds the table sTable; 0, or the error number.
    ''' </summary>
    Public Function OpenSecureDB(ByVal sTable As String, ByRef db As DAO.Database, ByVal bReadOnly As Boolean) As Integer
        On Error GoTo ErrorHandler
        db = DAODBEngine_definst.OpenDatabase(gPIFDataDir & "\" & REPORT_DB, False, bReadOnly)
        Exit Function
ErrorHandler:
        OpenSecureDB = Err.Number
    End Function

    ''' <summary>
    ''' Creates the database object that opens the recordsets.
    ''' </summary>
    Public Function InitDbObj() As Integer
        gDbObj = New dbObj.clsDListClass
        Return SUCCESS
    End Function

End Module
