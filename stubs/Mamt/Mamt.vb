' Stand-in for the outside address-matching engine, which can't be had here. It reads its
' gazetteer (<map folder>/Address.csv beside the assembly) at run time.
Namespace Mamt

    Public Class MamtFactory

        ''' <summary>
        ''' Returns an engine over the gazetteer of mapPath, or Nothing when it can't be read.
        ''' </summary>
        Public Shared Function GetInstance(ByVal mapPath As String) As MamtBase
            Try
                Dim csv As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, mapPath, "Address.csv")
                Dim rows As New List(Of Mamt.Row)
                ' Columns: Ken, Shi, Oaza, Koaza, Oyaban, Koban, Latitude, Longitude (WGS84 degrees).
                For Each line As String In File.ReadAllLines(csv, Text.Encoding.UTF8).Skip(1)
                    If line.Trim() = "" Then Continue For
                    Dim cols As String() = line.Split(","c)
                    rows.Add(New Mamt.Row With {
                        .Parts = cols.Take(6).Select(Function(s) Mamt.Normalise(s)).ToArray(),
                        .Lat = Double.Parse(cols(6), Globalization.CultureInfo.InvariantCulture),
                        .Lon = Double.Parse(cols(7), Globalization.CultureInfo.InvariantCulture)})
                Next
                Return New Mamt(mapPath, rows)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

    End Class

    Public MustInherit Class MamtBase
        Public Delegate Sub FindAddressAnalyFinishEventHandler(ByVal sender As Object, ByVal e As Args.FindAddressAnalyFinishEventArgs)
    End Class

    Public Class Mamt
        Inherits MamtBase

        Friend Class Row
            Public Parts As String()
            Public Lat As Double
            Public Lon As Double
        End Class

        Public Event FindAddressAnalyFinish As MamtBase.FindAddressAnalyFinishEventHandler

        Private ReadOnly _mapPath As String
        Private ReadOnly _rows As List(Of Row)

        Friend Sub New(ByVal mapPath As String, ByVal rows As List(Of Row))
            _mapPath = mapPath
            _rows = rows
        End Sub

        ''' <summary>
        ''' Matches param.Key on a worker thread, then raises FindAddressAnalyFinish there, also
        ''' when nothing matched (an empty list).
        ''' </summary>
        Public Sub FindAddressAnaly(ByVal param As ParamAnaly)
            Dim worker As New Threading.Thread(
                Sub() RaiseEvent FindAddressAnalyFinish(Me, New Args.FindAddressAnalyFinishEventArgs With {.AnalyResults = Analyse(param.Key)}))
            worker.IsBackground = True
            worker.Start()
        End Sub

        ''' <summary>
        ''' The rows of the greatest depth, cut to that depth and without repeats, in file order;
        ''' each takes the point of the first row of its group.
        ''' </summary>
        Private Function Analyse(ByVal key As String) As ResultsAnaly
            Dim levels As MamtEnum.LinkLevelEnum() = {MamtEnum.LinkLevelEnum.KEN, MamtEnum.LinkLevelEnum.SHI, MamtEnum.LinkLevelEnum.OAZA,
                                                      MamtEnum.LinkLevelEnum.KOAZA, MamtEnum.LinkLevelEnum.OyaBan, MamtEnum.LinkLevelEnum.KOBAN}
            key = Normalise(key).TrimEnd("-"c)
            Dim depths As List(Of Integer) = _rows.Select(Function(r) Depth(r.Parts, key)).ToList()
            Dim best As Integer = If(depths.Count = 0, 0, depths.Max())
            Dim results As New ResultsAnaly
            If best = 0 Then Return results

            Dim cnv As Tky2Jgd = Tky2Jgd.GetInstance(_mapPath)
            Dim seen As New HashSet(Of String)
            For i As Integer = 0 To _rows.Count - 1
                If depths(i) <> best Then Continue For
                Dim p As String() = _rows(i).Parts.Select(Function(s, j) If(j < best, s, "")).ToArray()
                If Not seen.Add(String.Join(",", p)) Then Continue For
                ' Degrees to milliseconds of arc (CInt rounds), then WGS84 to the Tokyo datum.
                Dim pt As PointLL = cnv.ToTky(New PointLL(CInt(_rows(i).Lon * 3600000), CInt(_rows(i).Lat * 3600000)))
                results.Address.Add(New ResultAnaly With {.Ken = p(0), .Shi = p(1), .Oaza = p(2), .Koaza = p(3), .Oyaban = p(4), .Koban = p(5),
                                                          .X = pt.X, .Y = pt.Y, .LinkLevel = levels(best - 1)})
            Next
            Return results
        End Function

        ''' <summary>
        ''' How many leading parts of the row (1 Ken to 6 Koban) the key holds in order from its
        ''' start, the deepest matched part counting even when text is left over; 0 when none. The
        ''' prefecture may be left out, a '-' may stand before Koban, and an empty part is passed over.
        ''' </summary>
        Private Shared Function Depth(ByVal parts As String(), ByVal key As String) As Integer
            Dim pos As Integer = 0, matched As Integer = 0
            For i As Integer = 0 To 5
                If parts(i) = "" Then Continue For
                If i = 5 AndAlso key.Substring(pos).StartsWith("-") Then pos += 1
                If Not key.Substring(pos).StartsWith(parts(i), StringComparison.Ordinal) Then
                    If i = 0 Then Continue For
                    Return matched
                End If
                pos += parts(i).Length
                matched = i + 1
            Next
            Return matched
        End Function

        ''' <summary>
        ''' Drops half- and full-width spaces, makes full-width digits half-width and the
        ''' hyphen-like characters '-' (the katakana long mark stays).
        ''' </summary>
        Friend Shared Function Normalise(ByVal s As String) As String
            Dim sb As New Text.StringBuilder
            For Each c As Char In s
                If c = " "c OrElse c = "　"c Then Continue For
                If c >= "０"c AndAlso c <= "９"c Then c = ChrW(AscW(c) - &HFEE0)
                If "－‐‑−–—".IndexOf(c) >= 0 Then c = "-"c
                sb.Append(c)
            Next
            Return sb.ToString()
        End Function

    End Class

    Public Class ParamAnaly
        Public Property Key As String
    End Class

    Public Class ResultsAnaly
        Public Property Address As New List(Of ResultAnaly)
    End Class

    Public Class ResultAnaly
        Public Property Ken As String = ""
        Public Property Shi As String = ""
        Public Property Oaza As String = ""
        Public Property Koaza As String = ""
        Public Property Oyaban As String = ""
        Public Property Koban As String = ""
        ''' <summary>Longitude and latitude in milliseconds of arc, Tokyo datum.</summary>
        Public Property X As Integer
        Public Property Y As Integer
        Public Property LinkLevel As MamtEnum.LinkLevelEnum
    End Class

    Public Class MamtEnum
        Public Enum LinkLevelEnum
            KEN
            SHI
            OAZA
            KOAZA
            Guess_Oyaban
            OyaBan
            Gues_Koban
            KOBAN
        End Enum
    End Class

End Namespace

Namespace Mamt.Args

    Public Class FindAddressAnalyFinishEventArgs
        Inherits EventArgs
        Public Property AnalyResults As ResultsAnaly
    End Class

End Namespace
