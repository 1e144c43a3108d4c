Imports System.IO
Imports System.Reflection
Imports System.Drawing.Printing
Imports Clip = System.Windows.Forms.Clipboard
Imports Evaluator

' File, recent lists, copy, print and exit.
Public Class FileTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit creates one instance per test, so each test gets its own folder, which Dispose removes
    ''' with everything in it.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "evaluator-" & Guid.NewGuid().ToString("N"))).FullName
    ''' <summary>
    ''' One message shared by open, recent files and view when a file is missing or cannot be read.
    ''' </summary>
    Private Const NotFound As String = "File not found or not readable.", Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Function Write(name As String, lines As String) As String
        name = Path.Combine(Folder, name)
        ' "|" stands for a line feed, so one argument holds a whole file.
        File.WriteAllText(name, lines.Replace("|", vbLf))
        Return name
    End Function

    Private Function Viewer(name As String) As String
        ' A minimal viewer file of key=value lines with no spaces around "=", written as name.rvf
        ' in Folder.
        Return Write(name & ".rvf", "Stages=1|AtmPressure=14.696|BasePressure=14.696|BaseTemperatureR=519.67|Z=1|SpecificGravity=0.6|MoleWeight=17|" &
                     "RatedBHP=1000|Displacement=0.35|Range=50,300,400,1200,900,1200,0.9,1|StageTemperatures1=60,120|LoadStep1=Closed,8|LoadStep2=Open,20")
    End Function

    ' Legacy text: 10 viewer files, 8 range values, 12 temperatures, points setting, 2 temperatures,
    ' 10 × (enabled, load step), 10 × (selected, lowest Ps), maximum Pd - Ps.
    Private Function Legacy(enabled As String) As String
        ' Space(n).Replace(" ", x) repeats x n times. After files a and b come eight empty file
        ' fields, then the eight range values and twelve 70s, then 2 for the points setting and 85
        ' and 95. Model 1 has the enabled value and load step 2, models 2–10 have False and −1,
        ' model 1 is selected with a lowest Ps of 65, and the others have False and 0.
        Return Write(enabled & ".eef", Viewer("a") & "|" & Viewer("b") & "|||||||||40|250|500|1100|800|1200|60|100|" & Space(12).Replace(" ", "70|") &
                     "2|85|95|" & enabled & "|2|" & Space(9).Replace(" ", "False|-1|") & "True|65|" & Space(9).Replace(" ", "False|0|") & "500")
    End Function

    Private Shared Function Start(Optional fresh As Boolean = True) As MainForm
        ' Start(False) keeps the registry from the previous form, which is how a restart is
        ' simulated.
        If fresh Then FreshRegistry()
        AnswerMessage(New List(Of String)) ' the runner's own arguments reach OpenCommandLineFile
        ' My.Forms makes a new instance once the previous main form has been disposed, so each
        ' Start gets a fresh form.
        Start = Evaluator.My.MyProject.Forms.MainForm
        Start.Show()
    End Function

    ' Clicks item and answers the file dialogs it opens with these names (in Folder).
    Private Function Dialog(item As ToolStripMenuItem, ParamArray names() As String) As String
        ' Answers are used in order by the dialogs that the click opens. Path.Combine returns the
        ' second part unchanged when it is an absolute path, so full paths can be passed too.
        AnswerFileDialog(names.Select(Function(n) Path.Combine(Folder, n)).ToArray())
        item.PerformClick()
        Return Path.Combine(Folder, names.Last())
    End Function

    ' Clicks item, answers the message boxes it shows with these buttons and returns what they said.
    Private Shared Function Said(item As ToolStripMenuItem, ParamArray buttons() As String) As List(Of String)
        Said = New List(Of String)
        ' The answers are registered before the click, since the boxes appear during it; the
        ' function's return variable collects their texts.
        AnswerMessages(Said, buttons)
        item.PerformClick()
    End Function

    Private Shared Function Shown(menu As ToolStripMenuItem) As IEnumerable(Of String)
        ' Unused recent entries are not Available, so only the listed files or folders are
        ' returned.
        Return menu.DropDownItems.Cast(Of ToolStripItem).Where(Function(m) m.Available).Select(Function(m) m.Text)
    End Function

    <Fact>
    Public Sub SavedProjectReopensFromRecentFilesAfterRestart()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), a As String = Viewer("a"), b As String = Viewer("b")
            main.Grid1(0, 0).Value = "Alpha"
            With Helpers.Config
                ' Models is indexed from 1: model 1 is grid row 0 and model 2 is row 1.
                .Models(1).ViewerFile = a.ToCharArray() : .Models(2).ViewerFile = b.ToCharArray() : .Models(1).SecondaryViewerFile = b.ToCharArray()
                .StepDownSuction(1) = True : .LowestSuction(1) = 75 : .IgnoreSafeSpeed(2) = True : .FixedLoadStep(1) = 2 : .SpecialMode = True : .AtmPressure = 13.5F
            End With
            main.UnitConvert0.ReturnValue = 60 : main.UnitConvert8.ReturnValue = 70 : main.ComboBox1.SelectedIndex = 3
            ' Metric changes only the display units; the assertions after reopening expect the
            ' same return values.
            main.mnuMetric.PerformClick()
            Dim saved As String = Dialog(main.mnuSaveFileAs, "p.eef2")
            main.Close()
            ' The registry is kept, so the saved project has to come back through the recent files
            ' list.
            main = Start(False)
            Assert.Equal({saved}, Shown(main.mnuRecentFiles))
            main.mnuRecent1.PerformClick()
            ' Row 0's columns 0–6 reflect what was set: name, step-down suction, lowest suction,
            ' safe speed (set only for model 2), the fixed step flag, step 2 shown as "Open", and
            ' the viewer file.
            Assert.Equal({"Alpha", True, "75.0", False, True, "Open", a}, Enumerable.Range(0, 7).Select(Function(c) main.Grid1(c, 0).Value))
            Assert.Equal({"Model 2", True, b}, {main.Grid1(0, 1).Value, main.Grid1(3, 1).Value, main.Grid1(6, 1).Value})
            Assert.Equal({"barG", "° C"}, {main.UnitConvert0.DisplayUnit, main.UnitConvert8.DisplayUnit})
            Assert.Equal({60.0F, 70, 13.5F, 3}, {main.UnitConvert0.ReturnValue, main.UnitConvert8.ReturnValue, main.UnitConvert0.AtmPressure, main.ComboBox1.SelectedIndex})
            Assert.Equal({True, b}, {Helpers.Config.SpecialMode, New String(Helpers.Config.Models(1).SecondaryViewerFile)})
            Assert.EndsWith(saved, main.Text)
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsksForANameOnceOpenReadsTheFileAndAReadOnlyFileIsRefused()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), asked As Boolean
            main.ComboBox1.SelectedIndex = 2
            ' The project has no name yet, so Save asks for one.
            Dim saved As String = Dialog(main.mnuSaveFile, "s.eef2")
            main.ComboBox1.SelectedIndex = 0
            Dialog(main.mnuOpenFile, saved)
            Assert.Equal(2, main.ComboBox1.SelectedIndex)
            main.ComboBox1.SelectedIndex = 3
            ' Any dialog shown by the second Save would set asked; a named project must save
            ' without asking.
            WhenShown(Of Form)(Sub(f)
                                   asked = True
                                   f.Close()
                               End Sub, "DialogForm")
            main.mnuSaveFile.PerformClick()
            ' Reopening from the recent list shows what the second Save wrote.
            main.mnuRecent1.PerformClick()
            Assert.Equal({False, 3}, {asked, main.ComboBox1.SelectedIndex})
            File.SetAttributes(saved, FileAttributes.ReadOnly)
            main.ComboBox1.SelectedIndex = 1
            Assert.Contains("save", Said(main.mnuSaveFile, "OK").Single()) ' the read-only message (as root) or the failed open (as a user)
            GC.Collect() ' the refused save leaves its open stream to the finalizer
            GC.WaitForPendingFinalizers()
            ' Still 3 after reopening, so the refused save wrote nothing.
            main.mnuRecent1.PerformClick()
            Assert.Equal(3, main.ComboBox1.SelectedIndex)
            File.SetAttributes(saved, FileAttributes.Normal)
            main.Grid1.Rows.RemoveAt(49) ' the save's write now fails: the edits stay unsaved
            main.ComboBox1.SelectedIndex = 1
            Assert.StartsWith("An error has occured", Said(main.mnuSaveFile, "OK").Single())
            ' A failed save leaves the changed flag set; it is cleared so Close does not ask.
            Assert.True(CBool(GetType(MainForm).GetField("_dataChanged", Hidden).GetValue(main)))
            GetType(MainForm).GetField("_dataChanged", Hidden).SetValue(main, False)
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub CommandLineOpensAnEef2OrSaysWhatIsWrong()
        Dim saved As String = Nothing
        RunOnSta(Sub()
            Dim main As MainForm = Start()
            ' Save As creates a valid project to copy for the command-line start.
            saved = Dialog(main.mnuSaveFileAs, "c.eef2")
            main.Close()
        End Sub)
        Dim copy As String = Path.Combine(Folder, "d.eef2") ' a name no window of this process shows
        File.Copy(saved, copy)
        ' The window title carries the file path after "Software  File: ", with two spaces.
        Assert.True(ShowsAtStart(copy, "Software  File: " & copy))
        ' Both a file of another kind and a missing path give the same error window; ^ and $
        ' anchor the pattern, because xdotool matches window names as a regular expression.
        Assert.True(ShowsAtStart(Write("c.txt", ""), "^File Load Error$"))
        Assert.True(ShowsAtStart(Path.Combine(Folder, "gone.eef2"), "^File Load Error$"))
    End Sub

    ' Starts the program on its own (licence accepted) with one argument; tells whether a window titled title shows.
    Private Function ShowsAtStart(argument As String, title As String) As Boolean
        Dim home As String = Path.Combine(Folder, Guid.NewGuid().ToString("N"))
        ' With the licence already accepted, nothing stands between the start and the window being
        ' looked for.
        PresetRegistry(home, "Language=en-US", "LicenseAccept=1")
        Dim start As New ProcessStartInfo("mono", """" & GetType(MainForm).Assembly.Location & """ """ & argument & """") With {.UseShellExecute = False}
        start.EnvironmentVariables("HOME") = home
        Using program As Process = Process.Start(start)
            ' Up to 150 searches 200 ms apart (about 30 seconds). xdotool prints the IDs of
            ' matching visible windows, so empty output means none yet.
            For tries As Integer = 1 To 150
                Threading.Thread.Sleep(200)
                ShowsAtStart = XDoTool("search --onlyvisible --name """ & title & """").Trim() <> ""
                If ShowsAtStart Then Exit For
            Next
            ' Killing and waiting ensures the process has ended before the next start or the
            ' cleanup of Folder.
            program.Kill()
            program.WaitForExit()
        End Using
    End Function

    <Fact>
    Public Sub OpenLegacyReadsTheTextFileOffersSaveAsAndResetsOnAMalformedOne()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), offer As String = "The legacy file was imported. Save it now in the current file format (*.eef2)?"
            ' The first name answers the open dialog and the second answers the Save As that
            ' follows a Yes to the offer.
            AnswerFileDialog(Legacy("True"), Path.Combine(Folder, "new.eef2"))
            Assert.Equal({offer}, Said(main.mnuOpenLegacy, "Yes"))
            ' With Legacy("True"), row 0 shows model 1 selected with a lowest Ps of 65.0 and step
            ' 2 as "Open"; rows 0 and 1 hold files a and b.
            Assert.Equal({True, "65.0", True, True, "Open", Viewer("a"), Viewer("b")}, {1, 2, 3, 4, 5, 6}.Select(Function(c) main.Grid1(c, 0).Value).Concat({main.Grid1(6, 1).Value}))
            Assert.Equal({40.0F, 70, 85, 2}, {main.UnitConvert0.ReturnValue, main.UnitConvert19.ReturnValue, main.UnitConvert20.ReturnValue, main.ComboBox1.SelectedIndex})
            Assert.EndsWith(Path.Combine(Folder, "new.eef2"), main.Text) ' Save As, offered
            ' "maybe" is not a valid value for model 1's enabled field, so reading fails.
            AnswerFileDialog(Legacy("maybe"))
            Assert.Equal({"An error has occured. Contact NORLETEC for help", offer}, Said(main.mnuOpenLegacy, "OK", "No"))
            ' After the failure the grid, ranges, combo box and title return to a new project.
            Assert.Equal({Nothing, 0.0F, 1, "NORLETEC's eRCM Evaluator Software"}, {main.Grid1(6, 0).Value, main.UnitConvert0.ReturnValue, main.ComboBox1.SelectedIndex, main.Text})
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub GoneRecentFileIsReportedAndRecentPlaceOpensTheFileManager()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), saved As String = Dialog(main.mnuSaveFileAs, "g.eef2")
            ' The project is saved and then deleted, so its recent entry points to nothing.
            File.Delete(saved)
            Assert.Equal({NotFound}, Said(main.mnuRecent1, "OK"))
            ' The failed recent open leaves the current project in the title.
            Assert.EndsWith(saved, main.Text)
            Assert.Equal({Folder}, Shown(main.mnuRecentPlaces))
            Dim log As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "explorer.log")
            File.Delete(log)
            ' PATH gains the stubs/bin folder five levels above the test assembly, and the test
            ' expects the program found there to write the opened folder to explorer.log in HOME.
            Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(GetType(FileTests).Assembly.Location & "/../../../../../stubs/bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
            main.mnuPlaces1.PerformClick()
            ' Up to 50 checks 100 ms apart, since the file manager is started without being waited
            ' for.
            For tries As Integer = 1 To 50
                If File.Exists(log) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(Folder, File.ReadAllText(log).Trim())
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub ViewCurrentViewerFileSaysWhenItCannotBeFoundOrOpened()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), messages As New List(Of String)
            ' Row 2 gets an existing viewer file and row 3 a missing one; each row is made current
            ' before View is clicked.
            main.Grid1(6, 2).Value = Viewer("a")
            main.Grid1(6, 3).Value = Path.Combine(Folder, "gone.rvf")
            For Each row As Integer In {2, 3}
                main.Grid1.CurrentCell = main.Grid1(6, row)
                messages.AddRange(Said(main.mnuViewCurrenteRCMFile, "OK"))
            Next
            ' Mono cannot shell-open a document, so the existing file ends in the program's own message.
            Assert.Equal({"The viewer file could not be opened in its viewer program.", NotFound}, messages)
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub CopyAndPrintGiveTheSameReportOnlyAfterAnEvaluation()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), messages As New List(Of String), dialogs As Integer, pages As New List(Of String)
            ' Seeding the clipboard shows that Copy did nothing before an evaluation.
            Clip.SetText("before")
            AnswerMessages(messages, "OK")
            ' The print dialog is counted and cancelled by its Cancel button.
            WhenShown(Of Form)(Sub(f)
                                   dialogs += 1
                                   f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                               End Sub, "DialogForm")
            main.mnuCopy.PerformClick()
            main.mnuPrint.PerformClick()
            ' Before an evaluation, Copy shows no message and Print opens no dialog.
            Assert.Equal({"before", "", "0"}, {Clip.GetText(), String.Concat(messages), CStr(dialogs)})
            ' Marking model 1 as evaluated and filling 120 result lines gives a report long enough
            ' to span several pages.
            Helpers.Config.ModelEvaluated(1) = True ' model 1 evaluated
            Helpers.Config.Models(1).ViewerFile = "a.rvf".ToCharArray()
            main.txtReport.Text = Space(120).Replace(" ", "Result line" & vbCrLf)
            main.mnuPrint.PerformClick()
            main.mnuCopy.PerformClick()
            Assert.Equal({"The report was copied to the clipboard.", "1"}, {messages.Single(), CStr(dialogs)})
            Dim copied As String = Clip.GetText()
            Assert.StartsWith(vbCrLf & "Compressor Model Evaluation Report", copied)
            Assert.Contains(vbCrLf & "Model-Model 1: a.rvf" & vbCrLf, copied)
            ' The report ends with a "Results:" heading, a line of 59 "=" characters, and then the
            ' report box's text.
            Assert.EndsWith(vbCrLf & "Results:" & vbCrLf & StrDup(59, "="c) & vbCrLf & main.txtReport.Text, copied)
            ' PrintReportPage's pages on a letter page, raised through PrintDocument1 (Mono prints only to an installed printer).
            Dim report As FieldInfo = GetType(MainForm).GetField("_reportText", Hidden), e As PrintPageEventArgs
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(New Drawing.Bitmap(850, 1100))
                Do
                    Dim before As String = CStr(report.GetValue(main))
                    e = New PrintPageEventArgs(g, New Drawing.Rectangle(10, 10, 830, 1080), Nothing, Nothing)
                    GetType(PrintDocument).GetMethod("OnPrintPage", Hidden).Invoke(main.PrintDocument1, {e})
                    ' Each page removes its part from the start of _reportText, so the length
                    ' difference gives that page's text.
                    pages.Add(before.Substring(0, before.Length - CStr(report.GetValue(main)).Length))
                Loop While e.HasMorePages
            End Using
            Assert.True(pages.Count > 1 AndAlso Not pages.Contains(""))
            ' The printed pages joined together equal the copied report.
            Assert.Equal(copied, String.Concat(pages))
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksAboutUnsavedChangesAndSavesTheRecentLists()
        RunOnSta(Sub()
            Dim main As MainForm = Start(), messages As New List(Of String), question As String = "The changes have not been saved. Close anyway and lose them?"
            main.ComboBox1.SelectedIndex = 0
            ' Answering No keeps the form open.
            Assert.Equal({question}, Said(main.mnuExit, "No"))
            Assert.False(main.IsDisposed)
            ' Renaming the first recent entry shows that the list is stored from the menu items
            ' when the form closes.
            main.mnuRecent1.Text = "/x/y.eef2"
            AnswerMessages(messages, "Yes")
            main.Close() ' as the close box does
            Assert.Equal({question}, messages)
            Assert.True(main.IsDisposed)
            ' The stored list always has nine entries, newest first.
            Dim stored As String() = CType(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyPath).GetValue("Recent Files"), String())
            Assert.Equal({9, "/x/y.eef2"}, {stored.Length, stored(0)})
        End Sub)
    End Sub

    <Fact>
    Public Sub OpenChecksTheHeaderAndTheTrailingBlocksOfTheFormatAreOptional()
        RunOnSta(Sub()
            Dim main As MainForm = Start()
            main.Grid1(0, 0).Value = "Alpha"
            Helpers.Config.SpecialMode = True : Helpers.Config.AtmPressure = 13.5F
            Dim saved As String = Dialog(main.mnuSaveFileAs, "t.eef2"), bytes As Byte() = File.ReadAllBytes(saved)
            ' The last block: special mode (1 byte) and 50 empty secondary files (" ", 2 bytes each);
            ' the one before: 50 model names (length byte and text) and the atmospheric pressure.
            Dim names As Integer = Enumerable.Range(0, 50).Sum(Function(r) 1 + CStr(main.Grid1(0, r).Value).Length) + 4
            ' Without the last block, names and pressure still load and special mode is off.
            File.WriteAllBytes(saved, bytes.Take(bytes.Length - 101).ToArray())
            Dialog(main.mnuOpenFile, saved)
            Assert.Equal({"Alpha", 13.5F, False}, {main.Grid1(0, 0).Value, main.UnitConvert0.AtmPressure, Helpers.Config.SpecialMode})
            ' Without both blocks, names and pressure fall back to "Model 1" and 14.7.
            File.WriteAllBytes(saved, bytes.Take(bytes.Length - 101 - names).ToArray())
            Dialog(main.mnuOpenFile, saved)
            Assert.Equal({"Model 1", 14.7F, False}, {main.Grid1(0, 0).Value, main.UnitConvert0.AtmPressure, Helpers.Config.SpecialMode})
            bytes(1) = 65 ' "AORLETEC's eRCM Evaluator" after the length byte, for the header SaveFile writes
            File.WriteAllBytes(saved, bytes)
            AnswerFileDialog(saved)
            ' A file whose header does not match is refused with the not-found message.
            Assert.Equal({NotFound}, Said(main.mnuOpenFile, "OK"))
            main.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub ShortenPathPutsDotsForMiddleFoldersFromTheLeftUntilThePathFits()
        RunOnSta(Sub()
            ' full is 37 characters: "/home" 5, "/user" 5, "/projects" 9, "/evaluation" 11 and
            ' "/f.eef2" 7.
            Dim s As String = Path.DirectorySeparatorChar, main As New MainForm, full As String = Join({"", "home", "user", "projects", "evaluation", "f.eef2"}, s)
            Assert.Equal(full, main.ShortenPath(full, 37))
            ' Dotting home, user and projects saves 1, 1 and 5 characters, so 37 becomes 30, which
            ' fits in 32, and evaluation stays.
            Assert.Equal(Join({"", "...", "...", "...", "evaluation", "f.eef2"}, s), main.ShortenPath(full, 32))
            ' Every middle folder is dotted, leaving 23 characters; the file name is kept even
            ' though the result is still longer than 10.
            Assert.Equal(Join({"", "...", "...", "...", "...", "f.eef2"}, s), main.ShortenPath(full, 10))
            main.Dispose()
        End Sub)
    End Sub

    <Fact>
    Public Sub RecentListsKeepTheNineNewestFirstWithoutRepeats()
        RunOnSta(Sub()
            FreshRegistry()
            ' Empty entries in the stored list are skipped when the menu is built.
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyPath, True).SetValue("Recent Files", {"", "/a", "", "", "/b", "", "", "", ""})
            Dim main As MainForm = Start(False)
            Assert.Equal({"/a", "/b"}, Shown(main.mnuRecentFiles))
            ' /f1 to /f10 are added, then /f4 again, to both lists through the private methods.
            For Each name As String In Enumerable.Range(1, 10).Select(Function(i) "/f" & i).Concat({"/f4"})
                Helpers._filePath = name & ".eef2" : Helpers._fileFolder = name
                GetType(MainForm).GetMethod("AddRecentFile", Hidden).Invoke(main, Nothing)
                GetType(MainForm).GetMethod("AddRecentPlace", Hidden).Invoke(main, Nothing)
            Next
            ' Expected newest first from /f10 down to /f2. /a, /b and /f1 are pushed out, and
            ' adding /f4 again neither repeats it nor moves it.
            Dim newest As IEnumerable(Of String) = Enumerable.Range(2, 9).Reverse().Select(Function(i) "/f" & i)
            Assert.Equal(newest.Select(Function(f) f & ".eef2"), Shown(main.mnuRecentFiles))
            Assert.Equal(newest, Shown(main.mnuRecentPlaces))
            main.Close()
        End Sub)
    End Sub
End Class
