''' <summary>
''' The licence agreement: asked on the first run (Accept goes on, Reject ends the program) and
''' shown to read from Help > License, with Reject hidden and Accept reading OK.
''' </summary>
Public Class LicenseForm

    Private Sub cmdAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True).SetValue("LicenseAccept", "1")
        Me.Close()
    End Sub

    Private Sub cmdReject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReject.Click
        End
    End Sub

End Class
