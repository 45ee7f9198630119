' Module that holds constants and shared globals used across the program: one shared connection
' object, build-time Boolean switches, a registry path with value-name strings, and global fields
' for connection and window or view settings. Because these are Module members, every part of the
' program reads and writes the same single copy of each field.
Option Explicit On
Module modDefine
    ''' <summary>
    ''' As New creates one instance when the module is first initialized, and all callers share that
    ''' same object.
    ''' </summary>
    Public gDB As New clsAccessCon
    ''' <summary>
    ''' These Boolean switches are Const, so any branch that tests them is fixed when the program is
    ''' built, and changing one needs a rebuild. All of them are False here.
    ''' </summary>
    Public Const SQLMODE As Boolean = False
    Public Const APPNAME As String = "ワイドベース"
    Public Const SQLMANAGER As Boolean = False
    Public Const DEMOMODE As Boolean = False
    Public Const KOSUGIMODE As Boolean = False
    Public Const SYMETROMODE As Boolean = False
    Public Const WBASEEXT As String = "wdb"
    Public Const WBASEPASS As String = "YOUR_DATABASE_PASSWORD"
    Public Const WBASETEMP As String = "JalviRel"
    Public Const WDBUSER As String = "WDBUSER"
    Public Const WDBPASS As String = "YOUR_DB_USER_PASSWORD"
    Public Const REGPATH As String = "Software\JalviRel"
    ''' <summary>
    ''' The REG_ constants are plain value-name strings. Most of them share a suffix with a gV_ or
    ''' gSQL_ field below.
    ''' </summary>
    Public Const REG_IBSFILE As String = "LastIBSFile"
    Public Const REG_WSTATE As String = "WindowState"
    Public Const REG_MAIN_H As String = "WindowHeight"
    Public Const REG_MAIN_W As String = "WindowWidth"
    Public Const REG_SPOSX As String = "WindowStartXpos"
    Public Const REG_SPOSY As String = "WindowStartYpos"
    Public Const REG_V_CATEGORY As String = "VCATEGORY"
    Public Const REG_V_FIND As String = "VFIND"
    Public Const REG_V_REFINFO As String = "VREFINFO"
    Public Const REG_V_FILE As String = "VFILE"
    Public Const REG_Rel_WH As String = "Rel_WH"
    Public Const REG_Rel_WW As String = "Rel_WW"
    Public Const REG_Main_WH As String = "Main_WH"
    Public Const REG_Main_WW As String = "Main_WW"
    Public Const REG_Main_Rel As String = "Main_Rel"
    Public Const REG_Main_Rel_H As String = "Main_Rel_H"
    Public Const REG_Main_File As String = "Main_File"
    Public Const REG_RLIST_WH As String = "RLIST_WH"
    Public Const REG_RLIST_WW As String = "RLIST_WW"
    Public Const REG_CFILE_WH As String = "CFILE_WH"
    Public Const REG_CFILE_WW As String = "CFILE_WW"
    Public Const REG_LIST_FS As String = "LIST_FS"
    Public Const REG_LIST_RH As String = "LIST_RH"
    Public Const REG_MAXROW As String = "MAXROW"
    Public Const REG_SQL_SRV As String = "SQL_SRV"
    Public Const REG_SQL_DB As String = "SQL_DB"
    Public Const REG_SQL_SEC As String = "SQL_SEC"
    Public Const REG_SQL_USER As String = "SQL_USER"
    Public Const REG_SQL_PASS As String = "SQL_PASS"
    Public Const REG_SQL_UID As String = "SQL_UID"
    Public Const REG_OUTPUT_TO As String = "OUTPUT_TO"
    Public Const REG_OUTPUT_PRI As String = "REG_OUTPUT_PRI"

    Public gDBName As String
    Public gDBVersion As String
    Public gCurMdbPath As String

    Public gSQL_SRV As String
    Public gSQL_DB As String
    ''' <summary>
    ''' Declared as Byte, so it holds only 0 to 255.
    ''' </summary>
    Public gSQL_SEC As Byte
    Public gSQL_USER As String
    Public gSQL_PASS As String

    Public Const SECKEY As String = "YOUR_SECURITY_KEY"

    Public gV_CATEGORY As Boolean
    Public gV_FIND As Boolean
    Public gV_REFINFO As Boolean
    Public gV_FILE As Boolean
    Public gV_Rel_WH As Integer
    Public gV_Rel_WW As Integer
    Public gV_Main_WH As Integer
    Public gV_Main_WW As Integer
    Public gV_Main_Rel As Boolean
    Public gV_Main_Rel_H As Integer
    Public gV_Main_File As Boolean

    Public gV_RLIST_WH As Integer
    Public gV_RLIST_WW As Integer
    ''' <summary>
    ''' Declared as Single rather than Integer, so it can hold fractional values.
    ''' </summary>
    Public gV_LIST_FS As Single
    Public gV_LIST_RH As Integer
    Public gV_MAXROW As Integer

    Public gV_CFile_WH As Integer
    Public gV_CFile_WW As Integer

    ''' <summary>
    ''' One PageSettings instance that the whole program shares.
    ''' </summary>
    Public gUsePage As New System.Drawing.Printing.PageSettings
    ''' <summary>
    ''' Built with a table name and a one-element array of key column names.
    ''' </summary>
    Public gUser As New cDbDataCom("T_USER", New String() {"U_ID"})

    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0.
    ''' </summary>
    Public gUID As Integer = -1

    Public gDemoLimitDay As Integer


    Public gHaitaMode As Boolean

    ''' <summary>
    ''' In a Structure, Dim declares public fields. As a value type, a DITEM is copied whenever it
    ''' is assigned or passed ByVal.
    ''' </summary>
    Public Structure DITEM
        Dim FieldName As String
        Dim DispName As String
        Dim Width As Integer
        Dim Type As cDBstr.FTYPE
        Dim Size As Integer
        Dim Opt1 As Integer
        Dim Opt2 As Boolean
    End Structure

End Module
