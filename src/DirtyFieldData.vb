''' <summary>
''' Carries one raw field waiting to be cleaned: its name, a type tag, and either a single string
''' value or a list of values. The cleaners pick fields by FieldName and read only SingleValue.
''' Values starts as an empty list rather than Nothing.
''' </summary>
Public Class DirtyFieldData
    Public Property FieldName() As String
        Get
            Return _fieldName
        End Get
        Set(ByVal value As String)
            _fieldName = value
        End Set
    End Property
    Public Property DataType() As ConvertedDataType
        Get
            Return _dataType
        End Get
        Set(ByVal value As ConvertedDataType)
            _dataType = value
        End Set
    End Property
    Public Property SingleValue() As String
        Get
            Return _singleValue
        End Get
        Set(ByVal value As String)
            _singleValue = value
        End Set
    End Property
    Public Property Values() As List(Of String)
        Get
            Return _values
        End Get
        Set(ByVal value As List(Of String))
            _values = value
        End Set
    End Property

    ''' <summary>
    ''' Maps a one-letter type code to ConvertedDataType. Any other code, including Nothing, falls
    ''' back to String. The result is only returned, and DataType is not assigned here.
    ''' </summary>
    Public Function ConvertDataType(ByVal dataType As String) As ConvertedDataType
        Select Case dataType
            Case "s"
                Return ConvertedDataType.String
            Case "n"
                Return ConvertedDataType.Numeric
            Case "d"
                Return ConvertedDataType.Date
            Case "x"
                Return ConvertedDataType.Null
            Case Else
                Return ConvertedDataType.String
        End Select
    End Function

    Private _fieldName As String
    Private _dataType As ConvertedDataType
    Private _values As New List(Of String)
    Private _singleValue As String
End Class
