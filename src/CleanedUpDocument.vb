''' <summary>
''' Holds one cleaned document row. DocumentTextCleaner fills it; string fields stay Nothing, numbers
''' 0 and dates Nothing until their fields are seen.
''' </summary>
Public Class CleanedUpDocument
    Public Property DocNumber() As String
        Get
            Return _docNumber
        End Get
        Set(ByVal value As String)
            _docNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Book and Page are both read from one BookPage field. The tests turn "B:12 P:345" into Book
    ''' "12" and Page "345", and an empty field into two empty strings. A non-empty value without a
    ''' colon throws ArgumentOutOfRangeException instead.
    ''' </summary>
    Public Property Book() As String
        Get
            Return _book
        End Get
        Set(ByVal value As String)
            _book = value
        End Set
    End Property
    Public Property Page() As String
        Get
            Return _page
        End Get
        Set(ByVal value As String)
            _page = value
        End Set
    End Property
    ''' <summary>
    ''' Holds only the date part, so "3/4/2020 10:15" becomes 3/4/2020 at midnight. Empty or
    ''' rejected values such as "13/45/2020" and "5/6/1799" leave it at Nothing, which for Date is
    ''' 1/1/0001 midnight. The rejected values also log an invalid-date line.
    ''' </summary>
    Public Property DocDate() As Date
        Get
            Return _docDate
        End Get
        Set(ByVal value As Date)
            _docDate = value
        End Set
    End Property
    ''' <summary>
    ''' Keeps the time of day, so 3/5/2020 14:30 stays whole. Unlike DocDate, an empty, Nothing or
    ''' unreadable record date becomes 1/1/1900, and an unreadable one is logged.
    ''' </summary>
    Public Property RecordDateTime() As Date
        Get
            Return _recordDateTime
        End Get
        Set(ByVal value As Date)
            _recordDateTime = value
        End Set
    End Property
    Public Property Pages() As Integer
        Get
            Return _pages
        End Get
        Set(ByVal value As Integer)
            _pages = value
        End Set
    End Property
    ''' <summary>
    ''' ReturnAdd1 and ReturnAdd2 are cut to 50 characters, and a Nothing field stays Nothing.
    ''' </summary>
    Public Property ReturnAdd1() As String
        Get
            Return _returnAdd1
        End Get
        Set(ByVal value As String)
            _returnAdd1 = value
        End Set
    End Property
    Public Property ReturnAdd2() As String
        Get
            Return _returnAdd2
        End Get
        Set(ByVal value As String)
            _returnAdd2 = value
        End Set
    End Property
    ''' <summary>
    ''' City, state and zip all come from one ReturnAdd3 field, and the city is cut to 50
    ''' characters. "Springfield, IL 62701" gives Springfield, IL and 62701, while a bare "62701"
    ''' leaves city and state as empty strings.
    ''' </summary>
    Public Property ReturnCity() As String
        Get
            Return _returnCity
        End Get
        Set(ByVal value As String)
            _returnCity = value
        End Set
    End Property
    Public Property ReturnState() As String
        Get
            Return _returnState
        End Get
        Set(ByVal value As String)
            _returnState = value
        End Set
    End Property
    Public Property ReturnZip() As String
        Get
            Return _returnZip
        End Get
        Set(ByVal value As String)
            _returnZip = value
        End Set
    End Property
    Public Property Consideration() As Decimal
        Get
            Return _consideration
        End Get
        Set(ByVal value As Decimal)
            _consideration = value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            _notes = value
        End Set
    End Property
    Public Property ReturnDate() As Date
        Get
            Return _returnDate
        End Get
        Set(ByVal value As Date)
            _returnDate = value
        End Set
    End Property
    ''' <summary>
    ''' The tests expect 1 here after a UserID field of "42", so this value does not follow that
    ''' field's text.
    ''' </summary>
    Public Property UserID() As Integer
        Get
            Return _userID
        End Get
        Set(ByVal value As Integer)
            _userID = value
        End Set
    End Property

    Private _docNumber As String
    Private _book As String
    Private _page As String
    Private _docDate As Date
    Private _recordDateTime As Date
    Private _pages As Integer
    Private _returnAdd1 As String
    Private _returnAdd2 As String
    Private _returnCity As String
    Private _returnState As String
    Private _returnZip As String
    Private _consideration As Decimal
    Private _notes As String
    Private _returnDate As Date
    Private _userID As Integer
End Class
