Public Class PartyTextCleaner
    ''' <summary>
    ''' Builds one party from its fields. Each repeated field overwrites the earlier value.
    ''' </summary>
    Public Shared Function Clean(dirtyFields As List(Of DirtyFieldData)) As CleanedUpParty
        Dim cleaned As New CleanedUpParty
        For Each f In dirtyFields
            Select Case f.FieldName
                Case "DocNumber"
                    cleaned.DocNumber = f.SingleValue
                Case "PartyName"
                    cleaned.PartyName = f.SingleValue
                Case "PartyType"
                    ' CInt raises an error on empty or non-numeric text, and this also applies to
                    ' SortOrder.
                    cleaned.PartyType = CInt(f.SingleValue)
                Case "SortOrder"
                    cleaned.SortOrder = CInt(f.SingleValue)
            End Select
        Next
        ' Runs after the loop so the log line has the document number whatever the field order.
        ' Without a PartyName field, PartyName stays Nothing.
        If Len(cleaned.PartyName) > 70 Then
            frmMain.WriteLogEntry(cleaned.DocNumber & "> truncating party name " & cleaned.PartyName)
            cleaned.PartyName = cleaned.PartyName.Substring(0, 70)
        End If
        Return cleaned
    End Function


End Class
