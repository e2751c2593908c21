' A small working stand-in for the outside DocuPro.LegalUtil library, which no registry serves.
' It holds only the members that LegalTextCleaner calls: it finds which of lot, block, section,
' township and range a legal description names, and the pattern that those parts make.

''' <summary>
''' Reads the parts that a legal description names.
''' </summary>
Public Class Util
    ' One word list each for lot, block, section, township and range, in the matrix's order.
    Private Shared ReadOnly PartWords()() As String = {
        New String() {"LOT", "LOTS"},
        New String() {"BLOCK", "BLK"},
        New String() {"SECTION", "SEC"},
        New String() {"TOWNSHIP", "TWP"},
        New String() {"RANGE", "RGE"}}

    ''' <summary>
    ''' One Boolean each for lot, block, section, township and range, True where the legal text
    ''' names that part as a word, in any case.
    ''' </summary>
    Public Function GetLegalMatrix(ByVal legal As String) As Boolean()
        Dim words() As String = UCase(legal & String.Empty).Split(New Char() {" "c, ","c, "."c, ";"c, ":"c, "-"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim matrix(PartWords.Length - 1) As Boolean
        For i As Integer = 0 To PartWords.Length - 1
            For Each word As String In PartWords(i)
                If Array.IndexOf(words, word) >= 0 Then
                    matrix(i) = True
                End If
            Next
        Next
        Return matrix
    End Function

    ''' <summary>
    ''' The matrix packed into bits: lot 1, block 2, section 4, township 8, range 16.
    ''' </summary>
    Public Function GetLegalBits(ByVal legal As String) As Integer
        Dim bits As Integer = 0
        Dim matrix() As Boolean = GetLegalMatrix(legal)
        For i As Integer = 0 To matrix.Length - 1
            If matrix(i) Then
                bits = bits Or (1 << i)
            End If
        Next
        Return bits
    End Function
End Class

''' <summary>
''' The parts found in one legal description, as GetLegalMatrix gives them.
''' </summary>
Public Class Pattern
    Public Property Bits() As Boolean()
        Get
            Return _bits
        End Get
        Set(ByVal value As Boolean())
            _bits = value
        End Set
    End Property

    Private _bits As Boolean()
End Class

''' <summary>
''' Names the pattern that a legal description follows.
''' </summary>
Public Class PatternProvider
    ''' <summary>
    ''' "LOT BLOCK" where lot and block are both set, else "SEC TWP RGE" where section, township
    ''' and range all are, else String.Empty.
    ''' </summary>
    Public Function GetMatchingPatternString(ByVal pattern As Pattern) As String
        Dim b() As Boolean = pattern.Bits
        If b(0) AndAlso b(1) Then
            Return "LOT BLOCK"
        ElseIf b(2) AndAlso b(3) AndAlso b(4) Then
            Return "SEC TWP RGE"
        End If
        Return String.Empty
    End Function
End Class
