Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            PrepareStart()
        End Sub

        ''' <summary>
        ''' Creates the program's registry key, which the main form opens without checking.
        ''' </summary>
        Friend Shared Sub PrepareStart()
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\NORLETEC eRCM Evaluator\").Close()
        End Sub
    End Class

End Namespace
