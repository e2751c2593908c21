''' <summary>
''' Holds one cleaned legal-description row as plain get/set properties, each backed by a private
''' field declared at the end of the class. LegalTextCleaner.Clean creates an instance and fills it
''' from DirtyFieldData entries. All length limits and normalising are applied there before values
''' are stored, because the properties do no checking of their own. Strings that are never assigned
''' stay Nothing, and integers that are never assigned stay 0.
''' </summary>
Public Class CleanedUpLegal
    ''' <summary>
    ''' LegalTextCleaner sets this from the DocNumber field. Its Custom1 to Custom3 truncation log
    ''' lines read the value back from here, so those lines carry it only after it has been set.
    ''' </summary>
    Public Property DocNumber() As String
        Get
            Return _docNumber
        End Get
        Set(ByVal value As String)
            _docNumber = value
        End Set
    End Property
    ''' <summary>
    ''' LegalTextCleaner.Clean has no case for CityName, CityID, SubCode, SubdivID or SurveyName, so
    ''' rows it builds leave them as Nothing or 0.
    ''' </summary>
    Public Property CityName() As String
        Get
            Return _cityName
        End Get
        Set(ByVal value As String)
            _cityName = value
        End Set
    End Property
    Public Property CityID() As Integer
        Get
            Return _cityID
        End Get
        Set(ByVal value As Integer)
            _cityID = value
        End Set
    End Property
    Public Property SubdivisionName() As String
        Get
            Return _subdivisionName
        End Get
        Set(ByVal value As String)
            _subdivisionName = value
        End Set
    End Property
    Public Property SubCode() As String
        Get
            Return _subCode
        End Get
        Set(ByVal value As String)
            _subCode = value
        End Set
    End Property
    Public Property SubdivID() As Integer
        Get
            Return _subdivID
        End Get
        Set(ByVal value As Integer)
            _subdivID = value
        End Set
    End Property
    ''' <summary>
    ''' After cleaning, Block holds at most 3 characters, Lot at most 10, and Twp and Rge at most 7
    ''' each.
    ''' </summary>
    Public Property Block() As String
        Get
            Return _block
        End Get
        Set(ByVal value As String)
            _block = value
        End Set
    End Property
    Public Property Lot() As String
        Get
            Return _lot
        End Get
        Set(ByVal value As String)
            _lot = value
        End Set
    End Property
    ''' <summary>
    ''' Numeric Twp and Rge input is rewritten through Val before storing, so "007" arrives here as
    ''' "7", and a zero value is stored as an empty string.
    ''' </summary>
    Public Property Twp() As String
        Get
            Return _twp
        End Get
        Set(ByVal value As String)
            _twp = value
        End Set
    End Property
    Public Property Rge() As String
        Get
            Return _rge
        End Get
        Set(ByVal value As String)
            _rge = value
        End Set
    End Property
    ''' <summary>
    ''' Sec is always either empty or exactly two characters, for example input "5" is stored as
    ''' "05" and input "0" as empty.
    ''' </summary>
    Public Property Sec() As String
        Get
            Return _sec
        End Get
        Set(ByVal value As String)
            _sec = value
        End Set
    End Property
    Public Property Legal() As String
        Get
            Return _legal
        End Get
        Set(ByVal value As String)
            _legal = value
        End Set
    End Property
    ''' <summary>
    ''' Comes from GetLegalBits run on the raw legal text, while Legal keeps that text exactly as
    ''' received.
    ''' </summary>
    Public Property LegalCompare() As Integer
        Get
            Return _legalCompare
        End Get
        Set(ByVal value As Integer)
            _legalCompare = value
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
    ''' <summary>
    ''' Custom1, Custom2 and Custom3 are each limited to 20 characters by the cleaner.
    ''' </summary>
    Public Property Custom1() As String
        Get
            Return _custom1
        End Get
        Set(ByVal value As String)
            _custom1 = value
        End Set
    End Property
    Public Property Custom2() As String
        Get
            Return _custom2
        End Get
        Set(ByVal value As String)
            _custom2 = value
        End Set
    End Property
    Public Property Custom3() As String
        Get
            Return _custom3
        End Get
        Set(ByVal value As String)
            _custom3 = value
        End Set
    End Property
    ''' <summary>
    ''' The cleaner fills this with CInt, so a Sort field holding empty or non-numeric text throws
    ''' instead of leaving 0 here.
    ''' </summary>
    Public Property Sort() As Integer
        Get
            Return _sort
        End Get
        Set(ByVal value As Integer)
            _sort = value
        End Set
    End Property
    Public Property SurveyName() As String
        Get
            Return _surveyName
        End Get
        Set(ByVal value As String)
            _surveyName = value
        End Set
    End Property

    Private _docNumber As String
    Private _cityName As String
    Private _cityID As Integer
    Private _subCode As String
    Private _subdivisionName As String
    Private _subdivID As Integer
    Private _block As String
    Private _lot As String
    Private _twp As String
    Private _rge As String
    Private _sec As String
    Private _legal As String
    Private _legalCompare As Integer
    Private _notes As String
    Private _custom1 As String
    Private _custom2 As String
    Private _custom3 As String
    Private _sort As Integer
    Private _surveyName As String
End Class
