' Static helpers for strings, files and COM objects. They add or drop a leading or trailing
' separator, check text for half-width ASCII characters, clear a file's read-only flag and release
' a COM reference.
Imports System
Imports System.Text.RegularExpressions
Public Class Utils

    Public Shared Function AddBackslashStartsWith(ByVal str As String, ByVal separator As String) As String

        If Not str.StartsWith(separator) Then
            str = separator & str
        End If
        Return str
    End Function

    Public Shared Function RemoveBackslashStartsWith(ByVal str As String, ByVal separator As String) As String

        If str.StartsWith(separator) Then
            ' Drops exactly one character whatever the separator's length, so with separator "//"
            ' the string "//x" becomes "/x".
            str = str.Remove(0, 1)
        End If
        Return str
    End Function

    Public Shared Function AddBackslashEndsWith(ByVal str As String, ByVal separator As String) As String

        If Not str.EndsWith(separator) Then
            str = str & separator
        End If
        Return str
    End Function

    Public Shared Function RemoveBackslashEndsWith(ByVal str As String, ByVal separator As String) As String

        If str.EndsWith(separator) Then
            ' Like the leading version, this removes only one character, however long the
            ' separator is.
            str = str.Substring(0, str.Length - 1)
        End If
        Return str
    End Function

    Public Shared Function IsHalf(ByVal str As String) As Boolean
        ' Returns True only for a nonempty string made entirely of ASCII letters, digits, ¥, and
        ' the printable ASCII symbols in the ranges !-/, :-@, [-` and {-~. A space fails the
        ' match.
        Return Regex.IsMatch(str, "^[a-zA-Z0-9!-/:-@¥[-`{-~]+$")
    End Function

    Public Shared Function CheckReadOnlyFile(ByVal path As String) As Boolean
        Try
            ' Clears only the read-only bit and keeps the other attributes. The method returns
            ' False when any call throws, for example when the path does not exist.
            If (IO.File.GetAttributes(path) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                IO.File.SetAttributes(path, IO.File.GetAttributes(path) And Not IO.FileAttributes.ReadOnly)
            End If
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function


    Public Shared Sub ReleaseComObject(ByVal obj As Object)
        If (obj IsNot Nothing) Then
            ' Decrements the runtime wrapper's reference count on the COM object.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
        End If
        obj = Nothing
    End Sub

End Class
