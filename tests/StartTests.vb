Imports Evaluator

''' <summary>
''' Tests of the first start: the licence dialog, the default grid and report, and what rejecting
''' the licence leaves in the registry.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstRunAsksLicenceThenShowsFiftyModelsAndDefaultReport()
        RunOnSta(Sub()
                     ' The registry is set up without an accepted licence, so showing the main
                     ' form raises the licence dialog first.
                     FreshRegistry(False)
                     Dim asked As Boolean = False
                     ' The handler is registered before Show because the dialog opens during Show.
                     WhenShown(Of LicenseForm)(Sub(f)
                                                   asked = True
                                                   f.cmdAccept.PerformClick()
                                               End Sub)
                     AnswerMessage(New List(Of String)) ' the runner's own arguments reach OpenCommandLineFile
                     Dim main As MainForm = Evaluator.My.MyProject.Forms.MainForm
                     main.Show()
                     Assert.True(asked)
                     Assert.Equal(50, main.Grid1.RowCount)
                     Assert.Equal("Model 1", main.Grid1(0, 0).Value)
                     Assert.Equal("Model 50", main.Grid1(0, 49).Value)
                     Assert.StartsWith("Evaluation Report:", main.txtReport.Text)
                     Assert.Contains("Report needs to be executed.", main.txtReport.Text)
                     ' Accepting stores "1" under LicenseAccept.
                     Assert.Equal("1", RegistryValue("LicenseAccept"))
                     main.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub RejectingTheLicenceEndsTheProgram()
        ' The program runs on its own (Reject ends the process) with a fresh home, hence a fresh registry.
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "evaluator-home-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(home)
        ' Only the language is preset, so the program starts at the licence dialog.
        PresetRegistry(home, "Language=en-US")
        Dim start As New ProcessStartInfo("mono", """" & GetType(MainForm).Assembly.Location & """") With {.UseShellExecute = False}
        start.EnvironmentVariables("HOME") = home
        Using program As Process = Process.Start(start)
            Dim window As String = ""
            ' The search allows up to 60 seconds (120 × 500 ms) for the window to appear.
            For tries As Integer = 1 To 120
                window = LicenceWindow()
                If window IsNot Nothing Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Assert.NotNull(window)
            ' The coordinates are relative to the licence window and click its Reject button.
            XDoTool("mousemove --window " & window & " 462 353 click 1")
            Dim ended As Boolean = program.WaitForExit(20000)
            ' A program still running after 20 seconds is killed, so it does not outlive the test.
            If Not ended Then program.Kill()
            Assert.True(ended)
        End Using
        Dim values As String = IO.Path.Combine(home, ".mono/registry/CurrentUser/software/norletec ercm evaluator/values.xml")
        ' The test passes if no registry file was written or if the file has no LicenseAccept
        ' entry.
        Assert.True(Not IO.File.Exists(values) OrElse Not IO.File.ReadAllText(values).Contains("LicenseAccept"))
    End Sub
End Class
