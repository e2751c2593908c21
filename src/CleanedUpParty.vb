''' <summary>
''' Holds one cleaned party entry of a document as get/set properties over private fields, filled by
''' PartyTextCleaner.Clean. That cleaner converts PartyType and SortOrder with CInt and limits
''' PartyName to 70 characters only after reading every field.
''' </summary>
Public Class CleanedUpParty
    Public Property DocNumber() As String
        Get
            Return _docNumber
        End Get
        Set(ByVal value As String)
            _docNumber = value
        End Set
    End Property
    Public Property PartyName() As String
        Get
            Return _partyName
        End Get
        Set(ByVal value As String)
            _partyName = value
        End Set
    End Property
    Public Property PartyType() As Integer
        Get
            Return _partyType
        End Get
        Set(ByVal value As Integer)
            _partyType = value
        End Set
    End Property
    Public Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            _sortOrder = value
        End Set
    End Property
    Private _partyName As String
    Private _partyType As Integer
    Private _sortOrder As Integer
    Private _docNumber As String
End Class
