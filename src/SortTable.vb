' Moves one row of a DataTable to the top, up one, down one or to the bottom by building a
' reordered copy. DataSort clones the schema and imports the rows in their new order. It returns
' that copy, or the original table itself when the row is already at the requested end. The
' Dispose members only set a flag.
Imports System.Data
Public Class SortTable
    Implements IDisposable

    Public Enum SortType As Integer
        ''' <summary>
        ''' 一番上
        ''' </summary>
        ''' <remarks></remarks>
        Top = 0

        ''' <summary>
        ''' 一つ上
        ''' </summary>
        ''' <remarks></remarks>
        Up = 1

        ''' <summary>
        ''' 一つ下
        ''' </summary>
        ''' <remarks></remarks>
        Down = 2

        ''' <summary>
        ''' 一番下
        ''' </summary>
        ''' <remarks></remarks>
        Bottom = 3
    End Enum

    Private disposedValue As Boolean        ' 重複する呼び出しを検出する

    ''' <summary>
    ''' Rows are copied with ImportRow, which keeps their values and row state, and dtOld is never
    ''' modified. An out-of-range rowIndex throws from the Rows lookup. An empty table returns its
    ''' empty clone, not dtOld.
    ''' </summary>
    Public Function DataSort(ByVal dtOld As DataTable, ByVal sorttype As SortType, ByVal rowIndex As Integer) As DataTable

        Dim dtNew As DataTable = dtOld.Clone
        Dim isUnchanged As Boolean
        If (dtOld.Rows.Count <> 0) Then
            ' For Each gives no index, so cRow counts the position of each row as it passes.
            Dim cRow As Integer
            Dim oldRow As DataRow = dtOld.Rows(rowIndex)
            Dim nextRow As DataRow
            Select Case sorttype

                Case SortType.Top
                    If Not rowIndex = 0 Then
                        ' The chosen row goes in first, followed by every other row in its old
                        ' order.
                        dtNew.ImportRow(oldRow)
                        For Each Row As DataRow In dtOld.Rows
                            If (rowIndex <> cRow) Then
                                dtNew.ImportRow(Row)
                            End If
                            cRow += 1
                        Next
                    Else
                        isUnchanged = True
                    End If

                Case SortType.Up
                    If Not rowIndex = 0 Then
                        ' Swaps with the row above. For rows A, B, C and rowIndex 2, position 1
                        ' gets C and position 2 gets B, giving A, C, B.
                        nextRow = dtOld.Rows(rowIndex - 1)
                        For Each Row As DataRow In dtOld.Rows
                            If (rowIndex - 1) = cRow Then
                                dtNew.ImportRow(oldRow)
                            ElseIf rowIndex = cRow Then
                                dtNew.ImportRow(nextRow)
                            Else
                                dtNew.ImportRow(Row)
                            End If
                            cRow += 1
                        Next
                    Else
                        isUnchanged = True
                    End If

                Case SortType.Down
                    If Not (rowIndex = (dtOld.Rows.Count - 1)) Then
                        ' Mirrors the Up case, swapping with the row below. The last row has
                        ' nothing below it, so it is left as it is.
                        nextRow = dtOld.Rows(rowIndex + 1)
                        For Each Row As DataRow In dtOld.Rows
                            If (rowIndex + 1) = cRow Then
                                dtNew.ImportRow(oldRow)
                            ElseIf rowIndex = cRow Then
                                dtNew.ImportRow(nextRow)
                            Else
                                dtNew.ImportRow(Row)
                            End If
                            cRow += 1
                        Next
                    Else
                        isUnchanged = True
                    End If

                Case SortType.Bottom
                    If Not (rowIndex = (dtOld.Rows.Count - 1)) Then
                        For Each Row As DataRow In dtOld.Rows
                            If (rowIndex <> cRow) Then
                                dtNew.ImportRow(Row)
                            End If
                            cRow += 1
                        Next
                        ' This row was skipped in the loop and is appended afterwards, so it lands
                        ' last.
                        dtNew.ImportRow(oldRow)
                    Else
                        isUnchanged = True
                    End If
            End Select
        End If
        ' When nothing moved, the caller gets dtOld itself and the still-empty dtNew is discarded.
        If (isUnchanged) Then Return dtOld
        Return dtNew
    End Function

#Region "IDisposable Support"
    ' IDisposable による
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるよう Visual Basic によって追加されました。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
