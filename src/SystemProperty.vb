''' <summary>
''' Process-wide settings kept as shared properties; Logger reads AppPath for its log folder and
''' WindowPosition reads WinPosPath.
''' </summary>
Public Class SystemProperty
    Public Shared Property AppPath As String
    Public Shared Property ComputerName As String
    Public Shared Property UserName As String
    Public Shared Property MapConfigPath As String
    Public Shared Property WinPosPath As String
    Public Shared Property MapImageDir As String
    Public Shared Property MapIconDir As String
    Public Shared Property LocalInfoImageDir As String
    Public Shared Property LocalInfoIconDir As String
    Public Shared Property TempDir As String


    ''' <summary>
    ''' Runs once before first use and fills only these three; the other paths stay Nothing until
    ''' assigned.
    ''' </summary>
    Shared Sub New()

        AppPath = Application.StartupPath
        ComputerName = Environment.MachineName
        UserName = Environment.UserName
    End Sub

End Class
