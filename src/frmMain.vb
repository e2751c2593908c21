''' <summary>
''' The main window. Its layout and disposal live in frmMain.Designer.vb; the cleaners write their
''' log lines to its log box.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Appends the entry as one line to the log box.
    ''' </summary>
    Public Sub WriteLogEntry(ByVal entry As String)
        txtLog.AppendText(entry & Environment.NewLine)
    End Sub
End Class
