''' <summary>
''' Holds shared string constants for the database password, the database file path, and the names
''' of several folders and XML files; MAP_DIR and DATASOURCE each span two path levels.
''' </summary>
Public Class SystemDefine
    Public Const DATABASE_PASSWORD As String = "<database-password>"
    ''' <summary>
    ''' Relative names, with no leading or trailing backslash.
    ''' </summary>
    Public Const DATASOURCE As String = "db\C1SimDB.mdb"
    Public Const SYSTEM_DIR As String = "system"
    Public Const MAP_DIR As String = "Jpeg\9"
    Public Const MAP_ICON_DIR As String = "Icon"
    Public Const TEMP_DIR As String = "Temp"
    Public Const MAP_CONFIG_XML As String = "MapConfig.xml"
    Public Const WINDOW_XML As String = "AltalioWindow.xml"
End Class
