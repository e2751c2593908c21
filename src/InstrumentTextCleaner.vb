''' <summary>
''' Builds one CleanedUpInstrument from raw fields, using only InstrumentName and InstrumentCode and
''' skipping every other name. Both values are cut to fit (50 and 15 characters) with a log entry,
''' and these log lines carry no document number.
''' </summary>
Public Class InstrumentTextCleaner
    Public Shared Function Clean(dirtyFields As List(Of DirtyFieldData)) As CleanedUpInstrument
        Dim cleaned As New CleanedUpInstrument
        For Each f As DirtyFieldData In dirtyFields
            Select Case f.FieldName
                Case "InstrumentName"
                    Dim instName As String = f.SingleValue
                    ' Len gives 0 for Nothing, so a missing name is stored as Nothing without
                    ' reaching Substring.
                    If Len(instName) > 50 Then
                        frmMain.WriteLogEntry("Truncating Instrument name " & instName)
                        instName = instName.Substring(0, 50)
                    End If
                    cleaned.InstName = instName
                Case "InstrumentCode"
                    Dim instCode As String = f.SingleValue
                    If Len(instCode) > 15 Then
                        frmMain.WriteLogEntry("Truncating instrument code " & instCode)
                        instCode = instCode.Substring(0, 15)
                    End If
                    cleaned.InstCode = instCode
            End Select
        Next
        Return cleaned
    End Function
End Class
