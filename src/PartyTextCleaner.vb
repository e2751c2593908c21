Public Class PartyTextCleaner
    ''' <summary>
    ''' Builds one party from its fields. Each repeated field overwrites the earlier value.
    ''' </summary>
    Public Shared Function Clean(dirtyFields As List(Of DirtyFieldData)) As CleanedUpParty
        Dim cleaned As New CleanedUpParty
        Dim docNumber As String
        Dim partyName As String
        Dim partyType As Integer
        Dim sort As Integer
        For Each f In dirtyFields
            Select Case f.FieldName
                Case "DocNumber"
                    docNumber = f.SingleValue
                    cleaned.DocNumber = docNumber
                Case "PartyName"
                    partyName = f.SingleValue
                    cleaned.PartyName = partyName
                Case "PartyType"
                    ' CInt raises an error on empty or non-numeric text, and this also applies to
                    ' SortOrder.
                    partyType = CInt(f.SingleValue)
                    cleaned.PartyType = partyType
                Case "SortOrder"
                    sort = CInt(f.SingleValue)
                    cleaned.SortOrder = sort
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
