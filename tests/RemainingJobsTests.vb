Imports Evaluator
Imports System.Reflection

''' <summary>
''' Each test drives the real MainForm and its dialogs by raising their events, or starts a copy of
''' the program under mono and clicks its windows through xdotool.
''' </summary>
Public Class RemainingJobsTests
    ''' <summary>
    ''' Tap anchors this between ^ and $, so only a window titled exactly this matches.
    ''' </summary>
    Const Title As String = "NORLETEC's eRCM Evaluator Software"

    ' Shows the main form (licence and language preset), hands it to body, closes it.
    Private Shared Sub WithMain(ByVal body As Action(Of MainForm))
        RunOnSta(Sub()
            FreshRegistry()
            AnswerMessage(New List(Of String)) ' the runner's own arguments reach OpenCommandLineFile
            ' The My.Forms default instance is used, so body gets the same MainForm the program
            ' would show as its main form.
            Dim main As MainForm = Evaluator.My.MyProject.Forms.MainForm
            main.Show()
            ' The Finally closes the form even when an assertion inside body throws; the
            ' IsDisposed check covers a body that has already closed it.
            Try
                body(main)
            Finally
                AnswerMessage(New List(Of String)) ' changes not saved: close anyway
                If Not main.IsDisposed Then main.Close()
                Application.DoEvents() ' takes the closed windows off the screen
            End Try
        End Sub)
    End Sub

    ' A left click on a cell as the grid gets it from the mouse.
    Private Shared Sub Click(ByVal g As DataGridView, ByVal column As Integer, ByVal row As Integer)
        ' With cutOverflow False the whole cell rectangle is returned, and the click lands in its
        ' middle: a cell at X=100 with Width=50 is clicked at x=125.
        Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(column, row, False)
        ' The three events go in the order a real click delivers them, so handlers that follow a
        ' mouse-down see it first.
        For Each m As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            Raise(g, m, New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0))
        Next
    End Sub

    ' Types into the current cell what the key filter lets through.
    Private Shared Function Type(ByVal g As DataGridView, ByVal keys As String) As String
        ' The assertion fails at once when the cell is read-only, as the first test expects of a
        ' locked cell.
        Assert.True(g.BeginEdit(True))
        For Each c As Char In keys
            Dim e As New KeyPressEventArgs(c)
            ' A character the filter rejects comes back as ChrW(0); raising the event does not put
            ' the character into the text box, so the next line appends it.
            Raise(g.EditingControl, "OnKeyPress", e)
            If e.KeyChar <> ChrW(0) Then g.EditingControl.Text &= e.KeyChar
        Next
        Return g.EditingControl.Text
    End Function

    ''' <summary>
    ''' The event is raised on the grid, not the editing control, so modifiers combined into k
    ''' (Keys.Up Or Keys.Alt) reach the grid's own key handling.
    ''' </summary>
    Private Shared Sub Key(ByVal g As DataGridView, ByVal k As Keys)
        Raise(g, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ' Answers the next message box (each one, if again) with the button named or its first; keeps what it said.
    Private Shared Sub Answer(ByVal button As String, ByVal said As List(Of String), Optional ByVal again As Boolean = False)
        WhenShown(Of Form)(Sub(f)
            said.Add(MessageText(f))
            ' The handler is re-armed before the click because the click may open the next box at
            ' once.
            If again Then Answer(button, said, True)
            ' The ampersand marks a mnemonic and is dropped before comparing; a button of Nothing
            ' takes the first button.
            f.Controls.OfType(Of Button)().First(Function(b) button Is Nothing OrElse b.Text.Replace("&", "") = button).PerformClick()
        End Sub, "MessageBoxForm")
    End Sub

    <Fact>
    Public Sub TickingUnlocksItsCellsAndTheKeyFilterAndClampHoldTheValue()
        WithMain(Sub(main)
            Dim g As DataGridView = main.Grid1
            Dim dot As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            ' Row 3 is still unticked, so its column 2 refuses editing.
            Click(g, 2, 3)
            Assert.False(g.BeginEdit(True))
            ' Ticking column 1 of the row unlocks its column 2.
            Click(g, 1, 3)
            Click(g, 2, 3)
            ' The filter drops n, x and the second separator, so "7n0x00.5.1" becomes
            ' 7,0,0,0,separator,5,1, which is "7000.51".
            Assert.Equal("7000" & dot & "51", Type(g, "7n0x00" & dot & "5" & dot & "1"))
            g.EndEdit()
            ' Ending the edit holds 7000.51 down to 5000.
            Assert.Equal(5000, g(2, 3).Value)
            ' Config arrays are indexed one above the grid row, so row 3 is entry 4.
            Assert.True(Config.StepDownSuction(4) AndAlso Config.LowestSuction(4) = 5000)
            ' After a click in column 4, column 5 of the same row accepts editing too.
            Click(g, 4, 3)
            Click(g, 5, 3)
            Assert.True(g.BeginEdit(True))
        End Sub)
    End Sub

    <Fact>
    Public Sub AltUpAndDownMoveARowWithItsStoredSettingsAndLock()
        WithMain(Sub(main)
            Dim g As DataGridView = main.Grid1
            Click(g, 1, 4)
            Click(g, 2, 4)
            Type(g, "250")
            g.EndEdit()
            ' The viewer file of entry 5 (grid row 4) is set directly, to check that it moves with
            ' the row.
            Config.Models(5).ViewerFile = "five.rvf".ToCharArray()
            ' With row 4 current, Alt+Up swaps it with row 3, and the tick, the stored value, the
            ' viewer file and the lock of column 2 all go with it.
            Key(g, Keys.Up Or Keys.Alt)
            Assert.Equal("Model 5", g(0, 3).Value)
            Assert.True(Config.StepDownSuction(4) AndAlso Not Config.StepDownSuction(5))
            Assert.Equal("five.rvf", New String(Config.Models(4).ViewerFile))
            Assert.False(g(2, 3).ReadOnly)
            Assert.True(g(2, 4).ReadOnly)
            g.CurrentCell = g(2, 3)
            Key(g, Keys.Delete) ' clears the cell, not the stored value
            ' Moving the row back shows that LowestSuction still holds 250 although the cell text
            ' was cleared.
            Key(g, Keys.Down Or Keys.Alt)
            Assert.Equal("Model 5", g(0, 4).Value)
            Assert.Equal(250.0F, Config.LowestSuction(5))
            Assert.False(g(2, 4).ReadOnly)
        End Sub)
    End Sub

    <Fact>
    Public Sub DeleteClearsTextCellsAndResetRowRestoresTheDefaults()
        WithMain(Sub(main)
            Dim g As DataGridView = main.Grid1
            Click(g, 1, 2)
            Click(g, 0, 2)
            ' Backspace on the text cell clears it to an empty string.
            Key(g, Keys.Back)
            Assert.Equal("", g(0, 2).Value)
            g.CurrentCell = g(1, 2)
            Key(g, Keys.Delete)
            ' Delete leaves the checkbox cell ticked.
            Assert.Equal(True, g(1, 2).Value)
            ' Reset row restores the default name, clears the tick in both the grid and Config,
            ' and locks column 2 again.
            main.mnuResetRow.PerformClick()
            Assert.Equal("Model 3", g(0, 2).Value)
            Assert.False(Config.StepDownSuction(3) OrElse CBool(g(1, 2).Value))
            Assert.True(g(2, 2).ReadOnly)
        End Sub)
    End Sub

    <Fact>
    Public Sub ClickingTheGridEnlargesItUntilCollapsed()
        WithMain(Sub(main)
            Dim g As DataGridView = main.Grid1
            Dim small As Integer = g.Height
            ' Each of the four ways of collapsing is tried in turn, and the grid is enlarged again
            ' before each one.
            For Each collapse As Action In {Sub() main.cmdCollapseGrid.PerformClick(), Sub() main.mnuCollapseGrid.PerformClick(),
                    Sub() Raise(g, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 20, 5, 0)), Sub() Raise(g, "OnLeave", EventArgs.Empty)}
                Click(g, 0, 1)
                Click(g, 0, 2)
                ' Clicking cells grows the grid by exactly the report box's height and shows the
                ' collapse button.
                Assert.Equal(small + main.txtReport.Height, g.Height)
                Assert.True(main.cmdCollapseGrid.Visible)
                collapse()
                Assert.Equal(small, g.Height)
                Assert.False(main.cmdCollapseGrid.Visible)
            Next
            ' Cancel on the context menu only closes the menu.
            main.ContextMenuStrip1.Show(main, 10, 10)
            main.mnuCancel.PerformClick()
            Assert.False(main.ContextMenuStrip1.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub GermanIsTranslatedOtherLanguagesFallBackToEnglish()
        RunOnSta(Sub()
            For Each language As String In {"de-DE", "fr-FR"}
                FreshRegistry(True, language)
                Using main As New MainForm
                    ' Menu text and a resource string are joined so that one assertion covers
                    ' both; fr-FR has no translation and expects English.
                    Assert.Equal(If(language = "de-DE", "&Datei Ja", "&File Yes"), main.mnuFile.Text & " " & _resources.GetString("sYes"))
                End Using
            Next
        End Sub)
    End Sub

    ' Clicks at (x, y) in the newest visible window named name, or on a message box's button x from its middle.
    Private Shared Sub Tap(ByVal name As String, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = -1)
        ' Up to 60 tries, 500 ms apart, gives about 30 seconds before the TimeoutException.
        For i As Integer = 1 To 60
            ' xdotool prints one window id per line; the numerically largest id is taken as the
            ' newest window.
            Dim w As String = XDoTool("search --onlyvisible --name ""^" & name & "$""").Split(ChrW(10)).Where(Function(q) q <> "").OrderBy(Function(q) CLng(q)).LastOrDefault()
            If w IsNot Nothing Then
                Dim size() As String = XDoTool("getwindowgeometry --shell " & w).Split(ChrW(10))
                ' A y below zero selects message-box mode: x becomes an offset from the middle,
                ' and y is set 22 pixels above the bottom edge.
                If y < 0 Then
                    ' getwindowgeometry --shell prints WINDOW, X, Y, WIDTH and HEIGHT lines;
                    ' Substring strips "WIDTH=" and "HEIGHT=". With WIDTH=300 and HEIGHT=120, x
                    ' gains 150 and y becomes 98.
                    x += CInt(size(3).Substring(6)) \ 2
                    y = CInt(size(4).Substring(7)) - 22
                End If
                XDoTool("windowmove " & w & " 0 0 mousemove --window " & w & " " & x & " " & y & " click 1") ' the screen may be small
                ' The pause gives the program time to react before the next search.
                Threading.Thread.Sleep(300)
                Return
            End If
            Threading.Thread.Sleep(500)
        Next
        Throw New TimeoutException(name)
    End Sub

    <Fact>
    Public Sub WithoutStubsDllTheProgramChecksUpdatesAndRestartsForTheLanguage()
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "evaluator-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(home & "/updates")
        ' The build output is copied so that removing Stubs.dll leaves the test's own program
        ' folder untouched.
        Process.Start("cp", "-r """ & IO.Path.GetDirectoryName(GetType(MainForm).Assembly.Location) & """ """ & home & "/program""").WaitForExit()
        IO.File.Delete(home & "/program/Stubs.dll")
        PresetRegistry(home, "Language=en-US", "LicenseAccept=1")
        Dim start As New ProcessStartInfo("mono", """" & home & "/program/Evaluator.exe""") With {.UseShellExecute = False, .WorkingDirectory = home}
        ' HOME points mono's registry into the temporary home, where the test reads values.xml
        ' later.
        start.EnvironmentVariables("HOME") = home
        Using first As Process = Process.Start(start)
            Try
                Tap(Title, 156, 13) ' Help > Check for Updates: the .config names ./updates
                Tap(Title, 238, 38)
                Tap("Updates") ' none
                ' A higher version now in ./updates makes the second check offer an update, which
                ' is declined with the button 47 pixels right of the middle.
                IO.File.WriteAllText(home & "/updates/version.txt", "99.0")
                Tap(Title, 156, 13)
                Tap(Title, 238, 38)
                Tap("Model Evaluator", 47) ' No
                Tap(Title, 91, 13) ' Options > Language, Yes
                Tap(Title, 136, 175)
                Tap("Model Evaluator", -44)
                ' Answering Yes to the language change ends this process within 20 seconds.
                Assert.True(first.WaitForExit(20000))
            Finally
                If Not first.HasExited Then first.Kill()
            End Try
        End Using
        ' The restarted process is not the one started here, so it is found only by its window
        ' title.
        Tap("Language", 220, 58) ' the restarted program asks: German
        Tap(Title, 182, 13) ' Hilfe > Nach Updates suchen, Yes: it closes for the install
        Tap(Title, 200, 38)
        Tap("Modellbewertung", -44)
        Dim values As String = ""
        ' values.xml is polled for up to 10 seconds (40 × 250 ms) until LicenseAccept appears
        ' written with no text.
        For i As Integer = 1 To 40
            Threading.Thread.Sleep(250)
            values = IO.File.ReadAllText(home & "/.mono/registry/CurrentUser/software/norletec ercm evaluator/values.xml")
            If values.Contains("""LicenseAccept""" & vbLf & "type=""string""/>") Then Exit For
        Next
        Assert.Contains("de-DE", values)
        Assert.Contains("""LicenseAccept""" & vbLf & "type=""string""/>", values)
        IO.Directory.Delete(home, True)
    End Sub

    <Fact>
    Public Sub HelpContentsEndsInTheManualMessage()
        WithMain(Sub(main)
            Dim said As New List(Of String)
            Answer("OK", said)
            main.mnuContents.PerformClick()
            ' Only one message is shown, and it is the manual message, although the file checked
            ' below exists beside the assembly.
            Assert.StartsWith("Unable to open the software manual.", said.Single())
            Assert.True(IO.File.Exists(New ApplicationServices.AssemblyInfo(GetType(MainForm).Assembly).DirectoryPath & "/eRCM Evaluator Manual.pdf"))
        End Sub)
    End Sub

    <Fact>
    Public Sub HelpLicenseShowsTheLicenceToReadWithOk()
        WithMain(Sub(main)
            Dim shown As String = ""
            WhenShown(Of LicenseForm)(Sub(f)
                ' The Boolean values turn into "False" in the joined text, so a single string
                ' compares all three properties.
                shown = f.cmdAccept.Text & f.cmdReject.Visible & f.TextBox2.Visible
                f.cmdAccept.PerformClick()
            End Sub)
            main.mnuLicense.PerformClick()
            Assert.Equal("OKFalseFalse", shown)
        End Sub)
    End Sub

    <Fact>
    Public Sub CompressorResourcesOpensCentredOrComesToTheFront()
        WithMain(Sub(main)
            Dim open = Function() Application.OpenForms.OfType(Of Compressor_Resources.frmCompressorResourcesMain)().Single()
            main.mnuCompRes.PerformClick()
            Dim w As Form = open()
            ' The window's left edge must be within one pixel of centred, since integer division
            ' can be off by one.
            Assert.InRange(w.Left - main.Left - (main.Width - w.Width) \ 2, -1, 1)
            main.mnuCompRes.PerformClick()
            ' A second click brings the existing window forward instead of opening another.
            Assert.Same(w, open())
            w.Close()
            main.mnuCompRes.PerformClick()
            Assert.NotSame(w, open())
        End Sub)
    End Sub

    <Fact>
    Public Sub BaseConditionsLabelShowsTheWarningsOfTheLastEvaluation()
        WithMain(Sub(main)
            Dim rvf As String = IO.Path.GetTempFileName()
            ' The viewer file is written as key = value lines, with each "|" turned into a line
            ' break.
            IO.File.WriteAllText(rvf, ("Stages = 1|AtmPressure = 14.7|BasePressure = 15.025|BaseTemperatureR = 519.67|Z = 1|SpecificGravity = 0.6|MoleWeight = 17|" &
                "RatedBHP = 1000|Displacement = 0.35|Range = 50, 300, 400, 1200, 900, 1200, 0.9, 1.0|StageTemperatures1 = 60, 120|LoadStep1 = Closed, 8").Replace("|", vbLf))
            Config.Models(1).ViewerFile = rvf.ToCharArray()
            main.ComboBox1.SelectedIndex = 0
            Dim said As New List(Of String)
            ' Every box the evaluation raises is answered with its first button and recorded.
            Answer(Nothing, said, True)
            main.cmdEvaluate.PerformClick()
            Assert.True(main.lblBaseConditions.Visible)
            ' n counts the messages from the evaluation; clicking the label adds exactly one more
            ' after them.
            Dim n As Integer = said.Count
            Raise(main.lblBaseConditions, "OnClick", EventArgs.Empty)
            ' The label's message is the matching warnings joined with no separator: warnings A
            ' and B give "AB".
            Assert.Equal(String.Concat(said.Take(n).Where(Function(m) m.StartsWith("WARNING: Viewer file Pressure base"))), said(n))
            IO.File.Delete(rvf)
        End Sub)
    End Sub

    <Fact>
    Public Sub EmbeddedLibraryIsFoundByItsFullNameOnly()
        ' The resource and file names are both "Stubs.dll".
        AssemblyLoader.LoadEmbeddedAssembly("Stubs.dll", "Stubs.dll")
        Dim stubs As AssemblyName = GetType(UnitConversion.UnitConvert).Assembly.GetName()
        Assert.Equal(stubs.FullName, AssemblyLoader.FindLoadedAssembly(stubs.FullName).FullName)
        ' A lookup by simple name alone finds nothing.
        Assert.Null(AssemblyLoader.FindLoadedAssembly(stubs.Name))
        Assert.ThrowsAny(Of Exception)(Sub() AssemblyLoader.LoadEmbeddedAssembly("Missing.dll", "Missing.dll"))
    End Sub
End Class
