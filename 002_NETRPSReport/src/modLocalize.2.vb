' Holds one program-wide clsMultiString reference and a language identifier string, both public
' fields with no initializers.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms


''' <summary>
''' Module members are shared, so each global exists once; gString stays Nothing until assigned.
''' </summary>
Module modLocalize

    '----------------------------------------------------------------------------------------------------
    Private Const mcMODULE_NAME As String = "modLocalize"

    '=============================================================================
    '/**
    ' *      CLASSES AND TYPES
    ' *
    ' */

    '----------------------------------------------------------------------------------------------------
    Public gString As NET_MultiString.clsMultiString
    '----------------------------------------------------------------------------------------------------
    Public gLanguageID As String

End Module
