''' <summary>
''' One instrument type. InstrumentTextCleaner cuts InstName to 50 characters and InstCode to 15.
''' </summary>
Public Class CleanedUpInstrument
    Public Property InstName() As String
        Get
            Return _instName
        End Get
        Set(ByVal value As String)
            _instName = value
        End Set
    End Property
    Public Property InstCode() As String
        Get
            Return _instCode
        End Get
        Set(ByVal value As String)
            _instCode = value
        End Set
    End Property

    Private _instName As String
    Private _instCode As String
End Class
