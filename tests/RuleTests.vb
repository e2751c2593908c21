''' <summary>
''' The rules that the cleaners rest on: splits, fallbacks, normalising and column cuts.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' These build the fields and run one cleaner, writing to the same main-window log that
    ''' CleanerTests reads.
    ''' </summary>
    Private Shared Function Doc(ParamArray pairs() As String) As CleanedUpDocument
        Return DocumentTextCleaner.Clean(CleanerTests.Fields(pairs))
    End Function

    Private Shared Function Legal(ParamArray pairs() As String) As CleanedUpLegal
        Return LegalTextCleaner.Clean(CleanerTests.Fields(pairs))
    End Function

    <Fact>
    Public Sub BookPageIsEmptyOrNeedsAColon()
        Dim d = Doc("BookPage", "")
        Assert.Equal(String.Empty, d.Book)
        Assert.Equal(String.Empty, d.Page)
        ' A non-empty BookPage without a colon is not logged; the cleaner throws.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Doc("BookPage", "1203 17"))
    End Sub

    <Fact>
    Public Sub ReturnAdd3SplitsIntoCityStateAndZip()
        ' A full state name is not taken as a state. It stays in the city, State is left empty and
        ' a log line names it, while the last token is still the zip.
        Dim d = Doc("DocNumber", "R1", "ReturnAdd3", "Springfield Illinois 62701")
        Assert.Equal("Springfield Illinois", d.ReturnCity)
        Assert.Equal(String.Empty, d.ReturnState)
        Assert.Equal("62701", d.ReturnZip)
        Assert.Contains("R1> Invalid State entry Illinois", CleanerTests.LogLines())
        ' With only a zip, city and state are empty strings rather than Nothing.
        d = Doc("ReturnAdd3", "62701")
        Assert.Equal({"", "", "62701"}, {d.ReturnCity, d.ReturnState, d.ReturnZip})
        ' With 55 Cs before ", TX 75001", the city is cut to 50 while the state still parses.
        d = Doc("ReturnAdd3", New String("C"c, 55) & ", TX 75001")
        Assert.Equal(New String("C"c, 50), d.ReturnCity)
        Assert.Equal("TX", d.ReturnState)
    End Sub

    <Fact>
    Public Sub DocumentAndRecordDatesFallBack()
        ' The year 1799 is rejected just like unreadable text. The document date keeps Date's
        ' default, while the record date logs and defaults to 1/1/1900.
        Dim d = Doc("DocNumber", "F1", "DocumentDate", "5/6/1799", "RecordDate", "not a date")
        Assert.Equal(Nothing, d.DocDate)
        Assert.Equal(New Date(1900, 1, 1), d.RecordDateTime)
        Assert.Contains("F1> Invalid document date 5/6/1799", CleanerTests.LogLines())
        Assert.Contains("F1> Invalid record date not a date. Defaulting to 1/1/1900", CleanerTests.LogLines())
        ' An empty string takes the same fallbacks as a bad value, though the tests check no log
        ' line for it.
        Assert.Equal(New Date(1900, 1, 1), Doc("RecordDate", "").RecordDateTime)
        Assert.Equal(Nothing, Doc("DocumentDate", "").DocDate)
    End Sub

    <Fact>
    Public Sub TwpRgeAndSecAreNormalised()
        ' Twp and Rge drop leading zeros, an all-zero value becomes empty, and "012N" is kept
        ' whole. Sec is padded to two digits, "0" and "00" become empty, and "123" is cut to "12".
        Dim l = Legal("Twp", "007", "Rge", "0", "Sec", "5")
        Assert.Equal({"7", "", "05"}, {l.Twp, l.Rge, l.Sec})
        l = Legal("Twp", "000", "Rge", "012N", "Sec", "00")
        Assert.Equal({"", "012N", ""}, {l.Twp, l.Rge, l.Sec})
        Assert.Equal(String.Empty, Legal("Sec", "0").Sec)
        Assert.Equal("12", Legal("Sec", "123").Sec)
    End Sub

    <Fact>
    Public Sub ColumnsAreCut()
        ' The limits are Block 3, Lot 10, Twp 7, Rge 7 and Custom3 20. Twp "12345678N" is cut
        ' rather than normalised.
        Dim l = Legal("DocNumber", "C1", "Block", "ABCD", "Lot", "12345678901", "Twp", "12345678N", "Rge", "ABCDEFGH", "Custom3", New String("x"c, 21))
        Assert.Equal({"ABC", "1234567890", "1234567", "ABCDEFG", New String("x"c, 20)}, {l.Block, l.Lot, l.Twp, l.Rge, l.Custom3})
        Assert.Contains("C1> truncating Block ABCD", CleanerTests.LogLines())
        Dim d = Doc("ReturnAdd1", New String("a"c, 51), "ReturnAdd2", New String("b"c, 52))
        Assert.Equal({New String("a"c, 50), New String("b"c, 50)}, {d.ReturnAdd1, d.ReturnAdd2})
    End Sub
End Class
