Imports System.Threading

' The tests share one registry, one set of program state and one display: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one STA thread and answers modal dialogs the way a user would.
''' </summary>
Module UiHelpers
    Friend Const KeyPath As String = "Software\NORLETEC eRCM Evaluator\"

    Friend Sub RunOnSta(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Clears the program's registry key, then creates it as the start does (a language given: no question).</summary>
    Friend Sub FreshRegistry(Optional ByVal licenseAccepted As Boolean = True, Optional ByVal language As String = "en-US")
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyPath).SetValue("Language", language)
        Evaluator.My.MyApplication.PrepareStart()
        If licenseAccepted Then Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyPath, True).SetValue("LicenseAccept", "1")
    End Sub

    ''' <summary>Gives a fresh home the program's registry values, each "name=value" (Mono keeps them in ~/.mono/registry).</summary>
    Friend Sub PresetRegistry(ByVal home As String, ByVal ParamArray values As String())
        Dim folder As String = IO.Path.Combine(home, ".mono/registry/CurrentUser/software/norletec ercm evaluator")
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllText(IO.Path.Combine(folder, "values.xml"), "<values>" & String.Concat(values.Select(Function(v) String.Format("<value name=""{0}"" type=""string"">{1}</value>", v.Split("="c)))) & "</values>")
    End Sub

    Friend Function RegistryValue(ByVal name As String) As String
        Return CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyPath).GetValue(name))
    End Function

    ''' <summary>
    ''' Once a visible form of type T (and named name, when given) opens, hands it to answer (once).
    ''' Message boxes are forms named "MessageBoxForm" under Mono; their text is the form's Text.
    ''' </summary>
    Friend Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T), Optional ByVal name As String = Nothing)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is T AndAlso f.Visible AndAlso (name Is Nothing OrElse f.GetType().Name = name) Then
                                           timer.Stop()
                                           answer(CType(f, T))
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>What a message box (Mono's MessageBoxForm) says.</summary>
    Friend Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Closes the next message box that opens and returns what it said (through the list).</summary>
    Friend Sub AnswerMessage(ByVal said As List(Of String))
        WhenShown(Of Form)(Sub(f)
                               said.Add(MessageText(f))
                               f.Close()
                           End Sub, "MessageBoxForm")
    End Sub

    ''' <summary>Answers the next message boxes with these buttons, one box each; adds what each said to said.</summary>
    Friend Sub AnswerMessages(ByVal said As List(Of String), ByVal ParamArray buttons() As String)
        WhenShown(Of Form)(Sub(f)
                               said.Add(MessageText(f))
                               If buttons.Length > 1 Then AnswerMessages(said, buttons.Skip(1).ToArray())
                               f.Controls.OfType(Of Button).First(Function(b) b.Text = buttons(0)).PerformClick()
                           End Sub, "MessageBoxForm")
    End Sub

    ''' <summary>Answers the next open or save dialogs (Mono's own form) with these file names, one dialog each.</summary>
    Friend Sub AnswerFileDialog(ByVal ParamArray fileNames() As String)
        WhenShown(Of Form)(Sub(f)
                               If fileNames.Length > 1 Then AnswerFileDialog(fileNames.Skip(1).ToArray())
                               f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileNames(0)
                               f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                           End Sub, "DialogForm")
    End Sub

    ''' <summary>Calls target's On… method (Protected, as the control calls it) with e.</summary>
    Friend Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>The X window of the licence form of a separately started program, or Nothing.</summary>
    Friend Function LicenceWindow() As String
        Return XDoTool("search --onlyvisible --name ""^Licence Agreement$""").Split(ControlChars.Lf).FirstOrDefault(Function(w) w <> "" AndAlso XDoTool("getwindowname " & w).Trim() = "Licence Agreement")
    End Function

    Friend Function XDoTool(ByVal arguments As String) As String
        Dim tool As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(tool)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Module
