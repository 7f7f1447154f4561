' Holds module-level state shared across forms. frmSource writes the source kind, setting ID, path
' and object type here, while the text format fields start empty and isCreateNewSettings starts
' False.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web

Friend Module modMain

    Enum SourceType
        SQL = 1
        ODBC = 2
        TXT_DELIM = 3
        TXT_FIXED = 4
        EXCEL = 5

    End Enum

    Public srcType As SourceType

    Public strSettingID As String = ""
    Public strSource As String = ""
    Public strObjectType As String = ""

    Public strDelimIn As String = ""
    Public strQualifierIn As String = ""
    Public strHasHeader As String = ""
    Public strFixedWidth As String = ""

    Public isCreateNewSettings As Boolean = False
End Module
