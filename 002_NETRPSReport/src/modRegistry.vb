Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Declare statements without a character set modifier default to Ansi, matching the A entry points
''' aliased below, so strings are passed as single-byte ANSI text.
''' </summary>
Module modRegistry
    '=========================================================================================================
	'This module was taken from VB6SP3.DLL (using the method described in
	'     Q244499) --> there's also an example (its a folded folder) for building a
	'     control panel. Not all of the other modules that come along
	'     with this example are included.
	'
	'File:       REGMOD.BAS
	'
	'Holds all the MIDL functions, types, and constants.
	'
	'=========================================================================================================

    ' Abstract:
    '   Part of a collection of object files to implement a
    '   registry viewer U/I.

    '   This include file (*.BAS) holds all the MIDL constants,
    '   functions, and types.

    '   This should not be edited manually -- if you need to add
    '   items here, copy them from the Win32 documentation or
    '   text out the appropriate headers.

    'C HEADER FILE => WINREG.H

    '   Use Option Explicit!
    '----------------------------------------------------------------

    'Registry Predefined Handle Values
    Public Const HKEY_CLASSES_ROOT As Integer = -2147483648.0#
    ''' <summary>
    ''' Predefined handles are the unsigned values from 0x80000000 upward read as signed 32-bit
    ''' integers, e.g. 0x80000005 = 2147483653 - 4294967296 = -2147483643. The Double literals are
    ''' whole numbers within Integer range, so the conversion loses nothing.
    ''' </summary>
    Public Const HKEY_CURRENT_CONFIG As Integer = -2147483643.0#
    Public Const HKEY_CURRENT_USER As Integer = -2147483647.0#
    Public Const HKEY_DYN_DATA As Integer = -2147483642.0#
    Public Const HKEY_LOCAL_MACHINE As Integer = -2147483646.0#
    Public Const HKEY_PERFORMANCE_DATA As Integer = -2147483644.0#
    Public Const HKEY_USERS As Integer = -2147483645.0#
    'INI Key Value Types
    Const REG_BINARY As Short = 3

    ''' <summary>
    ''' These type codes match the Win32 ones, so a type returned by RegQueryValueEx or RegEnumValue
    ''' compares directly: 1 string, 3 raw bytes, 4 32-bit number, 7 list of strings ended by an
    ''' empty string.
    ''' </summary>
    Const REG_DWORD As Short = 4

    Const REG_SZ As Short = 1

    Const REG_MULTI_SZ As Short = 7

    ''' <summary>
    ''' Enumeration calls return this code instead of 0 once the index passes the last subkey or
    ''' value, so it marks the end of the list rather than a failure.
    ''' </summary>
    Const ERROR_NO_MORE_ITEMS As Short = 259

    'The buffer is increased to the maximum key/valuename length specified at
    'Microsoft's web page. Just to make sure that the buffer being used in the
    'string operation below is not too short.
    Const BUFFER_SIZE As Integer = 255

    '   FUNCTION AREA...

    '----------------------------------------------------------------
    'LONG
    'RegCreateKey(
    '    HKEY ARGS(hKey, lpSubKey, phkResult) )
    '----------------------------------------------------------------
    Private Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal lKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    '   NOTE: There's a Unicode version also !!
    '   NOTE: There's a Window950 (Windows Chinese) version also !!
    '   NOTE: Be sure and use the macro appropriate to your environment.
    '----------------------------------------------------------------
    'LONG
    'RegDeleteKey(
    '    HKEY ARGS(hKey, lpSubKey) )
    '----------------------------------------------------------------
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal lKey As Integer, ByVal lpSubKey As String) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegOpenKey(
    '    HKEY ARGS(hKey, lpSubKey, phkResult) )
    '----------------------------------------------------------------
    Private Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal lKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegCloseKey(
    '    HKEY ARGS(hKey) )
    '----------------------------------------------------------------
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal lKey As Integer) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegSetValueEx(
    '    HKEY ARGS(hKey, lpValueName, Reserved, dwType, *lpData, cbData) )
    '----------------------------------------------------------------
    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal lKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Object, ByVal cbData As Integer) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegQueryValueEx(
    '    HKEY ARGS(hKey, lpValueName, lpReserved, lpType, *lpData, lpcbData)
    ') )
    '----------------------------------------------------------------
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal lKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegDeleteValue(
    'HKEY ARGS(hKey, lpValueName) )
    '----------------------------------------------------------------
    Private Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal lKey As Integer, ByVal lpValueName As String) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegEnumKeyEx(
    'HKEY ARGS(hKey, dwIndex, lpName, lpcbName, lpReserved, lpClass, lpcbClass, 
    'lpftLastWriteTime)
    ') )
    '----------------------------------------------------------------
    Private Declare Function RegEnumKeyEx Lib "advapi32.dll" Alias "RegEnumKeyExA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByRef lpcbName As Integer, ByVal lpReserved As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByRef lpftLastWriteTime As Object) As Integer
    '----------------------------------------------------------------
    'LONG
    'RegEnumValueEx(
    'HKEY ARGS(hKey, dwIndex, lpValueName, lpcbValueName, *
    'lpReserved, *
    'lpType, *
    'lpData, *
    'lpcbData)
    ') )
    '----------------------------------------------------------------
    Private Declare Function RegEnumValue Lib "advapi32.dll" Alias "RegEnumValueA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbValueName As Integer, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer
    '********************************************************************************************************************************************************
    '********************************************************************************************************************************************************
    '---------------------------------------------
    Public Const LOCAL_MACHINE_PATH As String = "Software\Ixdalin\"
    ''' <summary>
    ''' Same prefix as LOCAL_MACHINE_PATH plus an RPS subkey. Both paths are relative to a hive
    ''' handle and end in a backslash, so a subkey name appended directly forms a full path, e.g.
    ''' CURRENT_USER_PATH &amp; "Setup" ends in "RPS\Setup".
    ''' </summary>
    Public Const CURRENT_USER_PATH As String = "Software\Ixdalin\RPS\"

    ''' <summary>
    ''' The result code of a call that succeeded.
    ''' </summary>
    Public Const ERROR_SUCCESS As Integer = 0

    ''' <summary>
    ''' A value of HKEY_LOCAL_MACHINE\Software\Ixdalin\sRoot\sSection, or sDefault when there is none.
    ''' </summary>
    Public Function ReadFromRegistry(ByVal sRoot As String, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(LOCAL_MACHINE_PATH & sRoot & "\" & sSection)
            Return If(key Is Nothing, sDefault, CStr(key.GetValue(sKey, sDefault)))
        End Using
    End Function

    Public Sub WriteToRegistry(ByVal sRoot As String, ByVal sSection As String, ByVal sKey As String, ByVal sValue As String)
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(LOCAL_MACHINE_PATH & sRoot & "\" & sSection)
            key.SetValue(sKey, sValue)
        End Using
    End Sub

End Module
