' Converts one document's raw legal fields into a CleanedUpLegal in a single pass, dispatching on
' field name and skipping names it does not know. Short text columns are cut to fixed widths with
' a log entry, township and range numbers are normalised, and the section is forced into a
' two-digit form. The legal text goes to Util, imported from DocuPro.LegalUtil, for a comparison
' value and a bit matrix, and the matrix is then handed to PatternProvider through a Pattern
' object.
Imports DocuPro.LegalUtil

Public Class LegalTextCleaner
    ''' <summary>
    ''' Builds one cleaned legal row. docnumber is stored in the row and prefixes log lines, so the
    ''' DocNumber field must come before the other fields for those lines to carry it.
    ''' </summary>
    Public Shared Function Clean(dirtyFields As List(Of DirtyFieldData)) As CleanedUpLegal
        Dim cleaned As New CleanedUpLegal
        Dim docnumber As String = String.Empty
        ' One Util, PatternProvider and Pattern are created per call and reused across the loop,
        ' so each Legal field overwrites legalPattern.Bits.
        Dim legalUtil As New Util
        Dim patternProvider As New PatternProvider
        Dim legalPattern As New Pattern

        For Each f In dirtyFields
            Select Case f.FieldName
                Case "DocNumber"
                    docnumber = f.SingleValue
                    cleaned.DocNumber = docnumber
                Case "Subdivision"
                    cleaned.SubdivisionName = f.SingleValue
                Case "Block"
                    Dim block As String = f.SingleValue
                    ' Block keeps at most 3 characters and Lot at most 10, and each cut is logged
                    ' with the raw value.
                    If Len(block) > 3 Then
                        frmMain.WriteLogEntry(docnumber & "> truncating Block " & block)
                        block = block.Substring(0, 3)
                    End If
                    cleaned.Block = block
                Case "Lot"
                    Dim lot As String = f.SingleValue
                    If Len(lot) > 10 Then
                        frmMain.WriteLogEntry(docnumber & "> truncating Lot " & lot)
                        lot = lot.Substring(0, 10)
                    End If
                    cleaned.Lot = lot
                Case "Twp"
                    Dim twp As String = f.SingleValue
                    ' IsNumeric and then Val strip leading zeros, so "007" becomes "7". A numeric
                    ' zero becomes "0" and is cleared next. Non-numeric text such as "7N" is kept
                    ' unchanged.
                    If IsNumeric(twp) Then
                        twp = Val(twp & "").ToString()
                    End If
                    If twp = "0" Then
                        twp = String.Empty
                    End If
                    If Len(twp) > 7 Then
                        frmMain.WriteLogEntry(docnumber & "> truncating Twp " & twp)
                        twp = twp.Substring(0, 7)
                    End If
                    cleaned.Twp = twp
                Case "Rge"
                    Dim rge As String = f.SingleValue
                    ' Same rules as Twp: "03" becomes "3", zero becomes empty, and anything over 7
                    ' characters is cut.
                    If IsNumeric(rge) Then
                        rge = Val(rge & "").ToString()
                    End If
                    If rge = "0" Then
                        rge = String.Empty
                    End If
                    If Len(rge) > 7 Then
                        frmMain.WriteLogEntry(docnumber & "> truncating Rge " & rge)
                        rge = rge.Substring(0, 7)
                    End If
                    cleaned.Rge = rge
                Case "Sec"
                    Dim sec As String = f.SingleValue & String.Empty
                    ' Pads to two digits, so "5" becomes "05". An empty, missing or "0" value also
                    ' becomes "00" here, which is cleared below.
                    If sec <> "00" Then
                        sec = sec.PadLeft(2, "0"c)
                    Else
                        sec = String.Empty
                    End If
                    ' Only input longer than two characters reaches here. For example, "123" is
                    ' cut to "12", while "000" cuts to "00" and is cleared next.
                    If sec.Length > 2 Then
                        frmMain.WriteLogEntry(docnumber & "> truncating Sec " & sec)
                        sec = sec.Substring(0, 2)
                    End If
                    If sec = "00" Then
                        sec = String.Empty
                    End If
                    cleaned.Sec = sec
                Case "Notes"
                    cleaned.Notes = f.SingleValue
                Case "Legal"
                    Dim matchingPattern As String = String.Empty
                    Dim legal As String = f.SingleValue
                    cleaned.LegalCompare = legalUtil.GetLegalBits(legal)
                    ' The matrix from GetLegalMatrix is placed in the shared Pattern so
                    ' PatternProvider can look for a matching pattern.
                    legalPattern.Bits = legalUtil.GetLegalMatrix(legal)
                    matchingPattern = patternProvider.GetMatchingPatternString(legalPattern)
                    cleaned.Legal = legal
                Case "Custom1"
                    cleaned.Custom1 = f.SingleValue
                    ' Custom values are cut to 20 characters. Len gives 0 for Nothing, so a
                    ' missing value stays Nothing instead of reaching Substring.
                    If Len(cleaned.Custom1) > 20 Then
                        frmMain.WriteLogEntry(cleaned.DocNumber & "> truncating Custom 1 " & cleaned.Custom1)
                        cleaned.Custom1 = cleaned.Custom1.Substring(0, 20)
                    End If
                Case "Custom2"
                    cleaned.Custom2 = f.SingleValue
                    If Len(cleaned.Custom2) > 20 Then
                        frmMain.WriteLogEntry(cleaned.DocNumber & "> truncating Custom 2 " & cleaned.Custom2)
                        cleaned.Custom2 = cleaned.Custom2.Substring(0, 20)
                    End If
                Case "Custom3"
                    cleaned.Custom3 = f.SingleValue
                    If Len(cleaned.Custom3) > 20 Then
                        frmMain.WriteLogEntry(cleaned.DocNumber & "> truncating Custom 3 " & cleaned.Custom3)
                        cleaned.Custom3 = cleaned.Custom3.Substring(0, 20)
                    End If
                Case "Sort"
                    ' CInt throws on empty or non-numeric Sort text, and it rounds "2.5" to 2.
                    cleaned.Sort = CInt(f.SingleValue)
            End Select
        Next
        Return cleaned
    End Function
End Class
