' Loads, edits and saves map settings kept in an XML file through a shared DataSet. InitXML must
' run first: it reads the file or builds defaults, and the other members act on what it loaded.
' AddFields sets a known column in memory, to be saved later by WriteXML. For an unknown column it
' edits the file on disk and reloads the whole DataSet. Failures are logged and become False or an
' empty string.
Imports System
Imports System.Xml
''' <summary>
''' Keeps the map view settings in one shared DataSet named "MapConfig". Its table "Altalio" holds
''' a single row at index 0, which every getter and setter reads and writes.
''' </summary>
Public Class XMLMapConfig

    ''' <summary>
    ''' Stays Nothing until InitXML runs. Before then every other member throws internally and logs
    ''' the error.
    ''' </summary>
    Private Shared dsMapConfig As DataSet

    Public Shared Function InitXML(ByVal path As String) As Boolean
        Try
            If (dsMapConfig IsNot Nothing) Then
                dsMapConfig.Clear()
            End If
            dsMapConfig = New DataSet("MapConfig")
            ' A file without a "Altalio" table loads without error. Later lookups then throw, and
            ' the callers catch and log that.
            If (System.IO.File.Exists(path)) Then
                ' ReadXml without a schema infers the columns, so after a reload every column
                ' holds strings, Sidebar included.
                dsMapConfig.ReadXml(path)
            Else
                ' Reached only when the file is absent. Nothing is written to disk until WriteXML
                ' runs.
                CreateTable()
            End If
            Return True
        Catch ex As System.Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Return False
        End Try
    End Function
    Public Shared Function WriteXML(ByVal path As String) As Boolean
        Try
            ' Writes without a schema. The root element is MapConfig, with an Altalio child
            ' holding one element per column, which is the shape MakeNodeValue edits.
            dsMapConfig.WriteXml(path)
            Return True
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Return False
        End Try
    End Function

    Private Shared Sub CreateTable()
        Dim tAltalio As DataTable
        Dim row As DataRow
        tAltalio = dsMapConfig.Tables.Add("Altalio")

        '最後終了時の緯度 : String
        tAltalio.Columns.Add("Latitude", GetType(String))

        '最後終了時の経度 : String
        tAltalio.Columns.Add("Longitude", GetType(String))

        '最後終了時のスケール : String
        tAltalio.Columns.Add("Scale", GetType(String))

        '最後終了時のパレット : String
        tAltalio.Columns.Add("Palette", GetType(String))

        'センターマーク : String
        tAltalio.Columns.Add("Centermark", GetType(String))

        ' ブックマーク時の文字列の配置 : String
        tAltalio.Columns.Add("BookmarkTextAlign", GetType(String))

        ' Googleから取得時の文字列の配置 : String
        tAltalio.Columns.Add("GooglemapTextAlign", GetType(String))

        ' ローカルの情報を取得時の文字列の配置 : String
        tAltalio.Columns.Add("LocalInfoTextAlign", GetType(String))

        ' 参照面積時の文字列の配置 : String
        tAltalio.Columns.Add("MeasureTextAlign", GetType(String))

        ' ブックマーク時のアイコンの種類 : String
        tAltalio.Columns.Add("BookmarkIcon", GetType(String))

        ' Googleから取得時のアイコンの種類 : String
        tAltalio.Columns.Add("GooglemapIcon", GetType(String))

        ' ローカルの情報を取得時のアイコンの種類 : String
        tAltalio.Columns.Add("LocalInfoIcon", GetType(String))

        ' 緯度経度のピンの表示・非表示 : String
        tAltalio.Columns.Add("ShowPinpoint", GetType(String))

        'サイドバー表示 : Integer
        tAltalio.Columns.Add("Sidebar", GetType(Integer))

        '選択中のタブ名 : String
        tAltalio.Columns.Add("SelectTabpage", GetType(String))

        '住所管理の文字列検索中比較位置 : String
        tAltalio.Columns.Add("ShowTextIndex", GetType(String))

        'フリーワード : String
        tAltalio.Columns.Add("FreeWord", GetType(String))

        'GoogleMapテキスト : String
        tAltalio.Columns.Add("GoogleMapText", GetType(String))

        '初期ディレクトリ : String
        tAltalio.Columns.Add("InitImageDirectory", GetType(String))

        '出力ディレクトリ : String
        tAltalio.Columns.Add("OutputImageDirectory", GetType(String))

        '取得時のスケール : String
        tAltalio.Columns.Add("ReservedScale", GetType(String))

        ' Latitude, Longitude, FreeWord and both image directories start empty, so GetFields
        ' returns String.Empty for them until they are set.
        row = tAltalio.NewRow
        row.Item("Latitude") = ""
        row.Item("Longitude") = ""
        ' Numbers put into String columns are stored as text, so Scale becomes "25000".
        row.Item("Scale") = 25000
        row.Item("Palette") = 5
        row.Item("Centermark") = 0
        row.Item("BookmarkTextAlign") = 3
        row.Item("GooglemapTextAlign") = 3
        row.Item("LocalInfoTextAlign") = 3
        row.Item("MeasureTextAlign") = 3
        row.Item("BookmarkIcon") = 1
        row.Item("GooglemapIcon") = 1
        row.Item("LocalInfoIcon") = 1
        row.Item("ShowPinpoint") = 0
        ' Sidebar is the only Integer column in a freshly built table.
        row.Item("Sidebar") = 1
        row.Item("SelectTabpage") = 0
        row.Item("ShowTextIndex") = 0
        row.Item("FreeWord") = ""
        row.Item("GoogleMapText") = "緯度経度の登録位置"
        row.Item("InitImageDirectory") = ""
        row.Item("OutputImageDirectory") = ""
        row.Item("ReservedScale") = 1000
        tAltalio.Rows.Add(row)
    End Sub

    Public Shared Function AddFields(ByVal fieldName As String, ByVal value As String) As Boolean
        Try
            If (dsMapConfig.Tables("Altalio").Columns.Contains(fieldName)) Then
                ' Only the in-memory row changes here. The file keeps the old value until WriteXML
                ' runs.
                dsMapConfig.Tables("Altalio").Rows.Item(0).Item(fieldName) = value
                Return True
            Else
                ' The file edited is the one at SystemProperty.MapConfigPath, not a path passed to
                ' InitXML. The reload that follows drops any AddFields values not yet written by
                ' WriteXML.
                Return MakeNodeValue("Altalio", fieldName, value)
            End If
        Catch ex As System.Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False without changes when the file does not exist, so a new field can be added only
    ''' once a file has been written. If the MapConfig root is missing, eBase is Nothing and the
    ''' code throws, which AddFields catches.
    ''' </summary>
    Private Shared Function MakeNodeValue(ByVal tableName As String, ByVal columnName As String, ByVal value As String) As Boolean
        If System.IO.File.Exists(SystemProperty.MapConfigPath) Then
            ' Setting XmlResolver to Nothing stops Load from fetching external DTDs or entities.
            Dim xmlDoc As New XmlDocument : xmlDoc.XmlResolver = Nothing : xmlDoc.Load(SystemProperty.MapConfigPath)
            Dim eBase As XmlElement = xmlDoc.Item("MapConfig")
            Dim eRecord As XmlElement = eBase.Item(tableName)
            If (Not eRecord Is Nothing) Then
                Dim e As XmlElement = eRecord.Item(columnName)
                If (Not e Is Nothing) Then
                    ' RemoveAll clears the element's old text, children and attributes before the
                    ' new text is added.
                    e.RemoveAll()
                    e.AppendChild(xmlDoc.CreateTextNode(value))
                Else

                    Dim eNewRec As XmlElement = xmlDoc.CreateElement(columnName)
                    eNewRec.AppendChild(xmlDoc.CreateTextNode(value))
                    eRecord.AppendChild(eNewRec)
                End If
            Else
                ' There is no table element yet, so one is created holding just this field.
                Dim eNewTable As XmlElement = xmlDoc.CreateElement(tableName)
                Dim eNewRec As XmlElement = xmlDoc.CreateElement(columnName)
                eNewRec.AppendChild(xmlDoc.CreateTextNode(value))
                eNewTable.AppendChild(eNewRec)
                eBase.AppendChild(eNewTable)
            End If
            xmlDoc.Save(SystemProperty.MapConfigPath)
            ' Rebuilding the DataSet from the saved file makes the new column visible to GetFields
            ' and AddFields.
            If (dsMapConfig IsNot Nothing) Then
                dsMapConfig.Clear()
                dsMapConfig = New DataSet("MapConfig")
            End If
            dsMapConfig.ReadXml(SystemProperty.MapConfigPath)
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetFields(ByVal fieldName As String) As String
        Try
            If (CheckFields(fieldName)) Then
                ' CheckFields has already confirmed that the column exists and the value is
                ' nonempty.
                Return dsMapConfig.Tables("Altalio").Rows.Item(0).Item(fieldName).ToString
            Else
                ' A missing column, an empty value and an error all return String.Empty, so
                ' callers cannot tell them apart.
                Return String.Empty
            End If
        Catch ex As System.Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Return String.Empty
        End Try
    End Function

    Private Shared Function CheckFields(ByVal fieldName As String) As Boolean
        Try
            ' A DBNull value converts to an empty string, so a null counts the same as an empty
            ' value.
            If (dsMapConfig.Tables("Altalio").Columns.Contains(fieldName) AndAlso dsMapConfig.Tables("Altalio").Rows.Item(0).Item(fieldName).ToString <> String.Empty) Then
                Return True
            Else
                Return False
            End If
        Catch ex As System.Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Return False
        End Try
    End Function
End Class
