' Appends point-log entries for the form to a text file in the user's Documents folder, but only
' while point logging is switched on.
Partial Class MainForm
    Inherits Form

#Region " Data Log and LOG Meth"

    ''' <summary>
    ''' Writes one line per call, formatted as the current date, a tab, then the entry; any I/O
    ''' error is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Private Sub AppendLogEntry(ByVal entry As String)

        Dim logpath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\PressureFileLog.txt"

        If _isPointLogging Then
            Try
                If Not System.IO.File.Exists(logpath) Then
                    System.IO.File.Create(logpath).Close()
                    Threading.Thread.Sleep(50)
                End If
                Using w As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.File.Open(logpath, IO.FileMode.Append, IO.FileAccess.Write))
                    ' ToShortDateString gives only the date in the current culture's format, so
                    ' entries written on the same day carry no time to tell them apart.
                    w.WriteLine(DateTime.Now.ToShortDateString() & vbTab & entry)
                End Using
            Catch ex As Exception
                'Ignore errors
            End Try
        End If

    End Sub

#End Region


End Class
