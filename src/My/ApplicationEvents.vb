Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' The stand-ins library travels inside the program: it is loaded from the resource and
            ' handed out by full name when the runtime cannot find Stubs.dll beside the program.
            AssemblyLoader.LoadEmbeddedAssembly("Stubs.dll", "Stubs.dll")
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, Function(s, args) AssemblyLoader.FindLoadedAssembly(args.Name)
            PrepareStart()
        End Sub

        ''' <summary>
        ''' Creates the program's registry key, which the main form opens without checking, asks for
        ''' the language while none is stored (Options > Language clears it), stores it and applies
        ''' it to the user interface before the main form is made.
        ''' </summary>
        Friend Shared Sub PrepareStart()
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\NORLETEC eRCM Evaluator\")
            Dim language As String = CStr(key.GetValue("Language", ""))
            If language = "" Then
                Using choice As New LanguageForm
                    choice.ShowDialog()
                    language = choice.Language
                End Using
                key.SetValue("Language", language)
            End If
            key.Close()
            If language <> "" Then Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(language)
        End Sub
    End Class

End Namespace
