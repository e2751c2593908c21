''' <summary>
''' Turns a list of raw fields into one CleanedUpDocument by walking the list once and dispatching
''' on each field name. Names it does not recognise are skipped. Text values are split, checked
''' against dates or cut to fixed lengths, and each problem is written to frmMain's log prefixed
''' with the document number. That number is known only after the DocNumber field has been passed,
''' so earlier fields log with a bare "&gt; " prefix. Pages, Consideration and ReturnDate are
''' converted directly and throw on text that cannot convert.
''' </summary>
Public Class DocumentTextCleaner
    Public Shared Function Clean(dirtyFields As List(Of DirtyFieldData)) As CleanedUpDocument
        Dim cleaned As New CleanedUpDocument
        Dim docNumber As String
        For Each f In dirtyFields
            Select Case f.FieldName
                Case "DocNumber"
                    docNumber = f.SingleValue
                    cleaned.DocNumber = docNumber
                Case "BookPage"
                    Dim page As String = String.Empty
                    Dim book As String = String.Empty
                    Dim bp As String = f.SingleValue
                    If Not String.IsNullOrEmpty(bp) Then
                        ' Page takes the text from one character before the last colon to the end,
                        ' and book takes the rest. Each part then keeps only what follows its own
                        ' first colon, trimmed. A non-empty value needs at least one colon,
                        ' because without one the start index is -2 and Substring throws.
                        page = bp.Substring(bp.LastIndexOf(":") - 1, bp.Length - (bp.LastIndexOf(":") - 1))
                        book = bp.Substring(0, bp.Length - page.Length)
                        page = Trim(page.Substring(page.IndexOf(":") + 1))
                        book = Trim(book.Substring(book.IndexOf(":") + 1))
                    Else
                        book = String.Empty
                        page = String.Empty
                    End If
                    cleaned.Book = book
                    cleaned.Page = page
                Case "DocumentDate"
                    Dim ddate As String = f.SingleValue
                    If Not String.IsNullOrEmpty(ddate) Then
                        ' IsDate accepts any text that parses as a date. A year of 1800 or earlier
                        ' is logged as invalid and DocDate is set to Nothing, just as for an empty
                        ' value.
                        If IsDate(ddate) AndAlso Year(ddate) > 1800 Then
                            cleaned.DocDate = DateValue(ddate)
                        Else
                            frmMain.WriteLogEntry(docNumber & "> Invalid document date " & ddate)
                            cleaned.DocDate = Nothing
                        End If
                    Else
                        cleaned.DocDate = Nothing
                    End If
                Case "RecordDate" ' This would be the date and time as one field. 
                    Dim rdate As String = f.SingleValue
                    ' Unlike DocumentDate, an empty or invalid RecordDate is logged and replaced
                    ' with 1/1/1900. CDate also keeps the time part, where DocDate uses DateValue
                    ' and keeps only the date.
                    If IsDate(rdate) AndAlso Year(rdate) > 1800 Then
                        cleaned.RecordDateTime = CDate(rdate)
                    Else
                        frmMain.WriteLogEntry(docNumber & "> Invalid record date " & rdate & ". Defaulting to 1/1/1900")
                        cleaned.RecordDateTime = DateValue("1/1/1900")
                    End If
                Case "Pages"
                    cleaned.Pages = CInt(f.SingleValue)
                Case "ReturnAdd1"
                    Dim ra1 As String = f.SingleValue
                    ' Return address lines are cut to 50 characters. Len gives 0 for Nothing, so a
                    ' missing value passes through without reaching Substring.
                    If Len(ra1) > 50 Then
                        frmMain.WriteLogEntry(docNumber & "> truncating Return Address 1 " & ra1)
                        ra1 = ra1.Substring(0, 50)
                    End If
                    cleaned.ReturnAdd1 = ra1
                Case "ReturnAdd2"
                    Dim ra2 As String = f.SingleValue
                    If Len(ra2) > 50 Then
                        frmMain.WriteLogEntry(docNumber & "> truncating Return Address 2 " & ra2)
                        ra2 = ra2.Substring(0, 50)
                    End If
                    cleaned.ReturnAdd2 = ra2
                Case "ReturnAdd3"
                    Dim city As String
                    Dim state As String
                    Dim zip As String
                    Dim ra3 As String = Trim(f.SingleValue)
                    ' The value is peeled from the right one space-separated token at a time. For
                    ' example, "Springfield, IL 62704" gives zip "62704", then state "IL", then
                    ' "Springfield," with its trailing comma removed. Text with no space becomes
                    ' the zip in full, and city and state are left empty.
                    zip = Right(ra3, ra3.Length - (ra3.LastIndexOf(" ") + 1))
                    ra3 = Trim(ra3.Substring(0, ra3.Length - zip.Length))
                    state = Right(ra3, ra3.Length - (ra3.LastIndexOf(" ") + 1))
                    ' A state token that is not exactly two characters is logged and cleared.
                    If Not String.IsNullOrEmpty(state) AndAlso state.Length <> 2 Then
                        frmMain.WriteLogEntry(docNumber & "> Invalid State entry " & state)
                        state = String.Empty
                    End If
                    ra3 = Trim(ra3.Substring(0, ra3.Length - state.Length))
                    city = ra3 & String.Empty
                    If city.EndsWith(",") Then
                        city = Left(city, city.Length - 1)
                    End If
                    If city.Length > 50 Then
                        frmMain.WriteLogEntry(docNumber & "> truncating City " & city)
                        city = city.Substring(0, 50)
                    End If
                    cleaned.ReturnCity = city
                    cleaned.ReturnState = state
                    cleaned.ReturnZip = zip
                Case "Consideration"
                    ' CDec throws on empty or non-numeric text.
                    cleaned.Consideration = CDec(f.SingleValue)
                Case "Notes"
                    cleaned.Notes = f.SingleValue
                Case "ReturnDate"
                    cleaned.ReturnDate = CDate(f.SingleValue)
                Case "UserID"
                    ' The field's own value is ignored and 1 is stored.
                    cleaned.UserID = 1
            End Select
        Next
        Return cleaned
    End Function


End Class
