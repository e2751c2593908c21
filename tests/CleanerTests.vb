<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start and each cleaner once, through the main window as the program joins them.
''' </summary>
Public Class CleanerTests

    ''' <summary>
    ''' Builds the raw fields from name and value pairs.
    ''' </summary>
    Friend Shared Function Fields(ParamArray pairs() As String) As List(Of DirtyFieldData)
        ' Expects an even count of arguments, with each name followed by its value. A Nothing
        ' value is kept as it is, which the tests use to feed empty fields.
        Dim list As New List(Of DirtyFieldData)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            list.Add(New DirtyFieldData With {.FieldName = pairs(i), .SingleValue = pairs(i + 1)})
        Next
        Return list
    End Function

    ''' <summary>
    ''' The lines of the log box of the main window's default instance.
    ''' </summary>
    Friend Shared Function LogLines() As String()
        ' The cleaners write to this same default instance, so lines pile up across tests. Tests
        ' therefore check with Contains rather than by position, and the assembly attribute turns
        ' off parallel runs so no two tests write to the box at once.
        Return BraviNor.My.MyProject.Forms.frmMain.txtLog.Lines
    End Function

    <Fact>
    Public Sub StartOpensTheDefaultFrmMain()
        ' OnCreateMainForm and MainForm are non-public members of the application object, so they
        ' are reached through reflection. After the call, MainForm must be the very default
        ' instance the cleaners log to.
        Dim app = BraviNor.My.MyProject.Application
        Dim hidden = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        app.GetType().GetMethod("OnCreateMainForm", hidden).Invoke(app, Nothing)
        Assert.Same(BraviNor.My.MyProject.Forms.frmMain, app.GetType().GetProperty("MainForm", hidden).GetValue(app))
    End Sub

    <Fact>
    Public Sub DocumentIsCleaned()
        Dim d = DocumentTextCleaner.Clean(Fields("DocNumber", "D9", "BookPage", "B:12 P:345",
            "DocumentDate", "3/4/2020 10:15", "RecordDate", "3/5/2020 14:30", "Pages", "3",
            "ReturnAdd1", "12 Main St", "ReturnAdd2", "Suite 4", "ReturnAdd3", "Springfield, IL 62701",
            "Consideration", "1500.50", "Notes", "n", "ReturnDate", "4/1/2020", "UserID", "42"))
        Assert.Equal("D9", d.DocNumber)
        Assert.Equal("12", d.Book)
        Assert.Equal("345", d.Page)
        Assert.Equal(New Date(2020, 3, 4), d.DocDate)
        Assert.Equal(New Date(2020, 3, 5, 14, 30, 0), d.RecordDateTime)
        Assert.Equal(3, d.Pages)
        Assert.Equal("12 Main St", d.ReturnAdd1)
        Assert.Equal("Suite 4", d.ReturnAdd2)
        Assert.Equal("Springfield", d.ReturnCity)
        Assert.Equal("IL", d.ReturnState)
        Assert.Equal("62701", d.ReturnZip)
        Assert.Equal(1500.5D, d.Consideration)
        Assert.Equal("n", d.Notes)
        Assert.Equal(New Date(2020, 4, 1), d.ReturnDate)
        ' UserID is expected to be 1 even though "42" was given.
        Assert.Equal(1, d.UserID)
        ' Second pass with Nothing values: the addresses stay Nothing, the document date stays at
        ' Date's default, and the record date falls back to 1/1/1900.
        d = DocumentTextCleaner.Clean(Fields("DocumentDate", Nothing, "RecordDate", Nothing, "ReturnAdd1", Nothing, "ReturnAdd2", Nothing))
        Assert.Equal({Nothing, Nothing}, {d.ReturnAdd1, d.ReturnAdd2})
        Assert.Equal(Nothing, d.DocDate)
        Assert.Equal(New Date(1900, 1, 1), d.RecordDateTime)
    End Sub

    <Fact>
    Public Sub InstrumentIsCleanedAndCut()
        ' Sixty Ns and an 18-character code both exceed the 50 and 15 limits. The log line for the
        ' code carries its full uncut value.
        Dim i = InstrumentTextCleaner.Clean(Fields("InstrumentName", New String("N"c, 60), "InstrumentCode", "WARRANTY-DEED-0001"))
        Assert.Equal(New String("N"c, 50), i.InstName)
        Assert.Equal("WARRANTY-DEED-0", i.InstCode)
        Assert.Contains("Truncating instrument code WARRANTY-DEED-0001", LogLines())
        ' A Nothing code passes through without cutting and stays Nothing.
        Assert.Null(InstrumentTextCleaner.Clean(Fields("InstrumentName", Nothing, "InstrumentCode", Nothing)).InstCode)
    End Sub

    <Fact>
    Public Sub LegalIsCleaned()
        ' Twp "004" and Rge "07" lose their leading zeros, while Sec "9" is padded to "09".
        ' LegalCompare is 3 because the legal text names Lot (bit 1) and Block (bit 2) but no
        ' section, township or range.
        Dim l = LegalTextCleaner.Clean(Fields("DocNumber", "L1", "Subdivision", "Oak Hills", "Block", "2",
            "Lot", "5", "Twp", "004", "Rge", "07", "Sec", "9", "Notes", "n", "Legal", "Lot 5 Block 2 Oak Hills",
            "Custom1", "a", "Custom2", "b", "Custom3", "c", "Sort", "2"))
        Assert.Equal("L1", l.DocNumber)
        Assert.Equal("Oak Hills", l.SubdivisionName)
        Assert.Equal("2", l.Block)
        Assert.Equal("5", l.Lot)
        Assert.Equal("4", l.Twp)
        Assert.Equal("7", l.Rge)
        Assert.Equal("09", l.Sec)
        Assert.Equal("n", l.Notes)
        Assert.Equal("Lot 5 Block 2 Oak Hills", l.Legal)
        Assert.Equal(3, l.LegalCompare)
        Assert.Equal({"a", "b", "c"}, {l.Custom1, l.Custom2, l.Custom3})
        Assert.Equal(2, l.Sort)
        l = LegalTextCleaner.Clean(Fields("Block", Nothing, "Lot", Nothing, "Twp", Nothing, "Rge", Nothing, "Sec", Nothing,
            "Custom1", Nothing, "Custom2", Nothing, "Custom3", Nothing))
        ' With Nothing inputs, Sec becomes an empty string while Custom3 stays Nothing.
        Assert.Equal(String.Empty, l.Sec)
        Assert.Null(l.Custom3)
    End Sub

    <Fact>
    Public Sub LegalRowCarriesItsDocNumberIntoRowAndLog()
        ' Custom1 is cut to 20 characters, and the log line starts with the row's DocNumber and ">
        ' ".
        Dim l = LegalTextCleaner.Clean(Fields("DocNumber", "D7", "Custom1", "ABCDEFGHIJKLMNOPQRSTUVWXYZ", "Lot", "3"))
        Assert.Equal("D7", l.DocNumber)
        Assert.Equal("ABCDEFGHIJKLMNOPQRST", l.Custom1)
        Assert.Contains("D7> truncating Custom 1 ABCDEFGHIJKLMNOPQRSTUVWXYZ", LogLines())
    End Sub

    <Fact>
    Public Sub PartyIsCleanedAndCut()
        ' Eighty Ps exceed the 70-character party name limit, and PartyType and SortOrder are
        ' parsed to integers.
        Dim p = PartyTextCleaner.Clean(Fields("PartyName", New String("P"c, 80), "DocNumber", "P1", "PartyType", "2", "SortOrder", "3"))
        Assert.Equal("P1", p.DocNumber)
        Assert.Equal(New String("P"c, 70), p.PartyName)
        Assert.Equal(2, p.PartyType)
        Assert.Equal(3, p.SortOrder)
        Assert.Contains("P1> truncating party name " & New String("P"c, 80), LogLines())
        Assert.Null(PartyTextCleaner.Clean(Fields("DocNumber", "P2")).PartyName)
    End Sub

    <Fact>
    Public Sub SourceTypeCodesAreMapped()
        ' ConvertDataType is an instance method, so a blank field is enough to call it. An unknown
        ' code such as "q" falls back to String, not Null.
        Dim f As New DirtyFieldData
        Assert.Equal(ConvertedDataType.String, f.ConvertDataType("s"))
        Assert.Equal(ConvertedDataType.Numeric, f.ConvertDataType("n"))
        Assert.Equal(ConvertedDataType.Date, f.ConvertDataType("d"))
        Assert.Equal(ConvertedDataType.Null, f.ConvertDataType("x"))
        Assert.Equal(ConvertedDataType.String, f.ConvertDataType("q"))
    End Sub

    <Fact>
    Public Sub CleanerLogLineStandsInTheMainWindow()
        ' Month 13 does not exist, so the date is rejected and logged with the DocNumber prefix.
        DocumentTextCleaner.Clean(Fields("DocNumber", "D1", "DocumentDate", "13/45/2020"))
        Assert.Contains("D1> Invalid document date 13/45/2020", LogLines())
    End Sub
End Class
