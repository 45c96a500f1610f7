''' <summary>
''' Plain data holder for one latitude/longitude record, which MstLatLon passes to and receives from
''' DBLatLon for inserts, updates and lookups. Properties only store and return their fields with no
''' checks, so unset numbers read as 0, Booleans as False and strings as Nothing.
''' </summary>
Public Class MstLatLonInfo

    ''' <summary>
    ''' DeleteLatLon takes this value as its id; AddLatLon returns a Long of this kind, with 0
    ''' meaning failure.
    ''' </summary>
    Private _LatLonID As Long
    ''' <summary>
    ''' A Long here, matching the stockNumber parameters of MstLatLon, whereas CommandLineInfo holds
    ''' the stock number as a String.
    ''' </summary>
    Private _StockNumber As Long
    Private _Latitude As Double
    Private _Longitude As Double
    Private _IsGoogleMap As Boolean
    Private _LocalInfoName As String
    Private _Comment As String
    Private _GroupID As Long
    ''' <summary>
    ''' Carried through UpdatePublicMember, which takes and returns an instance of this class.
    ''' </summary>
    Private _IsPublicMember As Boolean

    Public Property LatLonID() As Long
        Get
            Return _LatLonID
        End Get
        Set(ByVal value As Long)
            _LatLonID = value
        End Set
    End Property

    Public Property StockNumber() As Long
        Get
            Return _StockNumber
        End Get
        Set(ByVal value As Long)
            _StockNumber = value
        End Set
    End Property

    Public Property Latitude() As Double
        Get
            Return _Latitude
        End Get
        Set(ByVal value As Double)
            _Latitude = value
        End Set
    End Property

    Public Property Longitude() As Double
        Get
            Return _Longitude
        End Get
        Set(ByVal value As Double)
            _Longitude = value
        End Set
    End Property

    Public Property IsGoogleMap() As Boolean
        Get
            Return _IsGoogleMap
        End Get
        Set(ByVal value As Boolean)
            _IsGoogleMap = value
        End Set
    End Property

    Public Property LocalInfoName() As String
        Get
            Return _LocalInfoName
        End Get
        Set(ByVal value As String)
            _LocalInfoName = value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            _Comment = value
        End Set
    End Property

    Public Property GroupID() As Long
        Get
            Return _GroupID
        End Get
        Set(ByVal value As Long)
            _GroupID = value
        End Set
    End Property

    Public Property IsPublicMember() As Boolean
        Get
            Return _IsPublicMember
        End Get
        Set(ByVal value As Boolean)
            _IsPublicMember = value
        End Set
    End Property
End Class
