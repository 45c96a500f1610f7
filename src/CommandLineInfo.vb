''' <summary>
''' Plain holder for the values CommandLineControl parses from command-line arguments, with one
''' property per recognised key. Properties store and return their fields unchanged, so a key that
''' was not passed leaves its string as Nothing and IsUseStockCode as False.
''' </summary>
Public Class CommandLineInfo

    ''' <summary>
    ''' Kept as the raw argument text, unlike the Long StockNumber in MstLatLonInfo.
    ''' </summary>
    Private _StockNumber As String
    Private _StockCode As String
    Private _StockName As String
    Private _Address1 As String
    Private _Address2 As String
    Private _UniqueName As String
    ''' <summary>
    ''' True only when /us: was given exactly 1.
    ''' </summary>
    Private _IsUseStockCode As Boolean

    Public Property StockNumber() As String
        Get
            Return _StockNumber
        End Get
        Set(ByVal value As String)
            _StockNumber = value
        End Set
    End Property

    Public Property StockCode() As String
        Get
            Return _StockCode
        End Get
        Set(ByVal value As String)
            _StockCode = value
        End Set
    End Property
    Public Property StockName() As String
        Get
            Return _StockName
        End Get
        Set(ByVal value As String)
            _StockName = value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return _Address1
        End Get
        Set(ByVal value As String)
            _Address1 = value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return _Address2
        End Get
        Set(ByVal value As String)
            _Address2 = value
        End Set
    End Property

    Public Property UniqueName() As String
        Get
            Return _UniqueName
        End Get
        Set(ByVal value As String)
            _UniqueName = value
        End Set
    End Property

    Public Property IsUseStockCode() As Boolean
        Get
            Return _IsUseStockCode
        End Get
        Set(ByVal value As Boolean)
            _IsUseStockCode = value
        End Set
    End Property

End Class
