Imports System.Reflection
Imports Evaluator

''' <summary>Define Models, ranges, Evaluate, text-file points and the samples, on the stand-in kernel.</summary>
Public Class EvaluationTests
    ''' <summary>
    ''' Reflection flags for private instance members, used to reach the form's _dataChanged field,
    ''' Mono's FileDialog internals and MainForm's LoadEvaluatorFile.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' The viewer files sit in the folder of the program's assembly, so every path below is built
    ''' from that folder.
    ''' </summary>
    Private Shared ReadOnly Bin As String = IO.Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
    ''' <summary>
    ''' The three viewer files that most tests define as models; the paths are joined with "/"
    ''' rather than Path.Combine.
    ''' </summary>
    Private Shared ReadOnly Base As String = Bin & "/Base Model.rvf", T1 As String = Bin & "/Test-1.rvf", T2 As String = Bin & "/Test-2.rvf"
    ''' <summary>
    ''' Message box texts in the order the Ui timer closed them; tests usually check said.Last()
    ''' right after the action that showed a box.
    ''' </summary>
    Private ReadOnly said As New List(Of String)
    ''' <summary>
    ''' main is set by Ui before body runs. column4 holds whether Define Models column 4 was visible
    ''' just after special mode was clicked, so the test can assert it once that dialog has closed.
    ''' </summary>
    Private main As MainForm, column4 As Boolean

    ''' <summary>A copy of a viewer file in a new folder, with these "key = value" lines.</summary>
    Private Shared Function Rvf(ByVal file As String, ByVal ParamArray lines() As String) As String
        ' Each call gets its own folder, named by a GUID in "N" form (32 hex digits, no dashes),
        ' and keeps the source file's name, so several edited copies can exist side by side.
        Dim path As String = IO.Path.GetTempPath() & Guid.NewGuid().ToString("N") & "/" & IO.Path.GetFileName(file)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        ' A source line is dropped when it starts with the key of any given line, which is the
        ' text before "=" including any spaces. The given lines are then appended. With no lines
        ' the copy is unchanged, which is how Rvf(T1) makes a private copy that a test can later
        ' overwrite.
        IO.File.WriteAllLines(path, IO.File.ReadAllLines(file).Where(Function(l) Not lines.Any(Function(n) l.StartsWith(n.Split("="c)(0)))).Concat(lines))
        Return path
    End Function

    ''' <summary>
    ''' Expected messages come from the program's own resource table, so the assertions follow its
    ''' wording.
    ''' </summary>
    Private Shared Function Res(ByVal name As String) As String
        Return Helpers._resources.GetString(name)
    End Function

    ''' <summary>Runs body with the main form shown, 100 points a model; every message box is closed, its text kept in said.</summary>
    Private Sub Ui(ByVal body As Action)
        RunOnSta(Sub()
                     FreshRegistry()
                     ' A WinForms timer ticks on the UI thread's message loop, so it still fires
                     ' while a modal message box runs its own loop. That lets the handler close
                     ' boxes that would otherwise block the test.
                     Dim boxes As New Timer With {.Interval = 100, .Enabled = True}
                     AddHandler boxes.Tick, Sub()
                                                ' Mono's message box window is matched by its type
                                                ' name. ToList takes a snapshot first, because
                                                ' closing a form changes Application.OpenForms
                                                ' during the loop.
                                                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(b) b.Visible AndAlso b.GetType().Name = "MessageBoxForm").ToList()
                                                    said.Add(MessageText(f).Trim())
                                                    f.Close()
                                                Next
                                            End Sub
                     ' The default form instance from My.Forms; it is shown before the grid and
                     ' combo box are used.
                     main = Evaluator.My.MyProject.Forms.MainForm
                     main.Show()
                     main.ComboBox1.SelectedIndex = 0
                     body()
                     ' Clearing the private changed flag lets Close proceed without the
                     ' unsaved-changes question that closing otherwise asks.
                     GetType(MainForm).GetField("_dataChanged", Hidden).SetValue(main, False)
                     main.Close()
                 End Sub)
    End Sub

    ''' <summary>Options > Define Models with models M1, M2 … and these files typed in (second files: special mode), then Auto Set Ranges.</summary>
    Private Sub Define(ByVal files As String(), Optional ByVal second As String() = Nothing)
        ' The handler is registered before the menu click because the dialog is shown during that
        ' click and the typing must happen while it is open.
        WhenShown(Of DefineModelsForm)(Sub(d) Fill(d, files, second))
        main.mnuDefineUnits.PerformClick()
        ' Run after the models are defined, so the ranges are set from the files just entered.
        main.cmdAutoSetRanges.PerformClick()
    End Sub

    Private Shared Sub Fill(ByVal d As DefineModelsForm, ByVal files As String(), ByVal second As String())
        ' Row i gets the name M(i+1) in column 1 and the file in column 3. For example, files
        ' {Base, T1} give rows M1/Base and M2/T1. When second is passed it must be at least as
        ' long as files.
        For i As Integer = 0 To files.Length - 1
            d.Grid1(1, i).Value = "M" & (i + 1)
            d.Grid1(3, i).Value = files(i)
            If second IsNot Nothing Then d.Grid1(4, i).Value = second(i)
        Next
        ' Special mode is turned on only when second files were given; the column 4 values are
        ' already in the grid by then.
        If second IsNot Nothing Then d.cmdSpecialMode.PerformClick()
        d.cmdContinue.PerformClick()
    End Sub

    Private Function Evaluate() As Dictionary(Of String, Double)
        main.cmdEvaluate.PerformClick()
        ' Each match is a "Model-<name>:" line, then an indented line starting with digits and
        ' commas, then an indented number followed by a colon, and group 2 is that number. Default
        ' Double.Parse accepts thousands separators, so "Model-M1:" with "   5,678.9:" yields M1 →
        ' 5678.9. Models without this block are left out, and two blocks with the same name would
        ' make ToDictionary throw.
        Return Text.RegularExpressions.Regex.Matches(main.txtReport.Text, "Model-(.+):\r\n +[\d,]+: .*\r\n +([\d,.]+):").Cast(Of Text.RegularExpressions.Match) _
            .ToDictionary(Function(m) m.Groups(1).Value, Function(m) Double.Parse(m.Groups(2).Value))
    End Function

    Private Function Best() As String
        ' Only the report's last space-separated word is returned, so a best model named "Base
        ' Model" would come back as "Model".
        Return main.txtReport.Text.Split(" "c).Last()
    End Function

    ''' <summary>Model 1's cell edited as by the user.</summary>
    Private Sub Edit(ByVal col As Integer, ByVal value As Object)
        ' The cell is made current and given its value, then the grid's end-edit handler is raised
        ' for row 0 (model 1), as a finished user edit would do.
        main.Grid1.CurrentCell = main.Grid1(col, 0)
        main.Grid1(col, 0).Value = value
        Raise(main.Grid1, "OnCellEndEdit", New DataGridViewCellEventArgs(col, 0))
    End Sub

    <Fact>
    Public Sub DefineModelsFillsTheMainGridWithFilesAndLoadSteps()
        Ui(Sub()
               WhenShown(Of DefineModelsForm)(AddressOf BrowseDropPasteDelete)
               main.mnuDefineUnits.PerformClick()
               ' Recorded inside the dialog just after its special mode button was clicked.
               Assert.True(column4)
               ' Row 0 was browsed (Base), rows 1–2 were dropped (T1, T2, with a.txt skipped), and
               ' rows 3–4 were pasted (none.rvf, T2) before row 4 was deleted back to "".
               Assert.Equal({Base, T1, T2, Bin & "/none.rvf", ""}, Enumerable.Range(0, 5).Select(Function(r) CStr(main.Grid1(6, r).Value)))
               Dim steps As DataGridViewComboBoxCell.ObjectCollection = CType(main.Grid1(5, 1), DataGridViewComboBoxCell).Items
               ' Model 2's load-step list has "Load Steps" at index 0 and named steps after it,
               ' while row 3, whose file does not exist, has only one entry.
               Assert.Equal({"Load Steps", "Both pockets and valve unloader", "1"}, {steps(0), steps(4), CStr(CType(main.Grid1(5, 3), DataGridViewComboBoxCell).Items.Count)})
               With Helpers.Config
                   ' All four values go into one Single array, so the special mode flag is written
                   ' as 1 or 0 to match.
                   Assert.Equal({14.5F, 14.73F, 59, 1}, {.AtmPressure, .BasePressure, .BaseTemperature, If(.SpecialMode, 1, 0)})
                   ' Model indices start at 1, so Models(1) is grid row 0, whose column 4 was
                   ' given T1.
                   Assert.Equal(T1, New String(.Models(1).SecondaryViewerFile))
               End With
           End Sub)
    End Sub

    ''' <summary>Row 1 browsed, 2-3 dropped (and a text file), 4-5 pasted, 5 deleted; special mode.</summary>
    Private Sub BrowseDropPasteDelete(ByVal d As DefineModelsForm)
        Dim g As DataGridView = d.Grid1, dialog As OpenFileDialog = d.OpenFileDialog1
        WhenShown(Of Form)(Sub(f)
                               ' Mono's file dialog is driven through its private name box and
                               ' open button, since it has no public way to type a name.
                               CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = Base
                               CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
                           End Sub, "DialogForm")
        g.CurrentCell = g(2, 0)
        ' Clicking the content of column 2 in row 0 opens the browse dialog answered above.
        Raise(g, "OnCellContentClick", New DataGridViewCellEventArgs(2, 0))
        ' Three dropped names with a text file in the middle; only the two viewer files land in
        ' the grid, in rows 1 and 2.
        Raise(g, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {T1, "a.txt", T2}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        ' Two lines on the clipboard; the paste below starts at the current cell, row 3, so they
        ' fill rows 3 and 4.
        System.Windows.Forms.Clipboard.SetText(Bin & "/none.rvf" & vbCrLf & T2 & vbCrLf)
        g.CurrentCell = g(3, 3)
        Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
        ' Only the row 4 cell is selected, so Delete clears just that file.
        g.ClearSelection()
        g(3, 4).Selected = True
        Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        d.cmdSpecialMode.PerformClick()
        column4 = g.Columns(4).Visible
        g(4, 0).Value = T1
        ' The conversion controls' return values are set directly; Continue copies them into
        ' Helpers.Config.
        d.UnitConvertAtmPress.ReturnValue = 14.5
        d.UnitConvertBasePress.ReturnValue = 14.73
        d.UnitConvertBaseTemp.ReturnValue = 59
        d.cmdContinue.PerformClick()
    End Sub

    <Fact>
    Public Sub FileNewAsksThenClearsTheModelsAndOpensDefineModels()
        Ui(Sub()
               ' A model is defined first, so there are unsaved changes and File > New asks before
               ' clearing; the timer closes that question and keeps its text.
               Define({Base})
               Dim shown As String = Nothing
               ' Define Models opens by itself after New; its first file cell is read to show the
               ' model list was emptied.
               WhenShown(Of DefineModelsForm)(Sub(d)
                                                  shown = CStr(d.Grid1(3, 0).Value)
                                                  d.cmdContinue.PerformClick()
                                              End Sub)
               main.mnuNewFile.PerformClick()
               Assert.Equal({Res("sNotSavedWarning2"), "", "Model 1", ""}, {said.Last(), shown, CStr(main.Grid1(0, 0).Value), CStr(main.Grid1(6, 0).Value)})
           End Sub)
    End Sub

    <Fact>
    Public Sub SetRangesShowsWhatAllFilesShareAndReportsBadOnes()
        Ui(Sub()
               ' This copy's Range line has only two values, which the report calls an invalid
               ' viewer file.
               Dim bad As String = Rvf(Base, "Range = 50, 300")
               ' Unit 3 is a path that does not exist and unit 4 is the bad copy, so each gets its
               ' own error line.
               Define({Base, T1, bad & "x", bad})
               main.mnuSetRanges.PerformClick()
               ' The twelve range controls in gbRanges are looked up by name, UnitConvert0 to
               ' UnitConvert11, in order.
               Assert.Equal({50, 300, 400, 1200, 900, 1200, 95, 100, 60, 120, 100, 130}, Enumerable.Range(0, 12).Select(Function(i) CInt(CType(main.gbRanges.Controls("UnitConvert" & i), UnitConversion.UnitConvert).ReturnValue)))
               Assert.Contains("Unit-3: " & Res("sFileFindError"), main.txtReport.Text)
               Assert.Contains("Unit-4: " & Res("sInvalidViewerFile"), main.txtReport.Text)
               ' A fourth file whose ranges cannot be combined with the others' ends the report
               ' with sInvalidRanges and leaves the earlier ranges in place, as UnitConvert0 still
               ' reads 50.
               Define({Base, T1, T2, Rvf(T2, "Range = 400, 500, 600, 1200, 900, 1200, 0.9, 1.0")})
               Assert.EndsWith(Res("sInvalidRanges"), main.txtReport.Text)
               Assert.Equal(50, main.UnitConvert0.ReturnValue)
           End Sub)
    End Sub

    <Fact>
    Public Sub EvaluateRanksModelsByTotalFlowAndFollowsTheFiles()
        Ui(Sub()
               Define({Base, T1, T2})
               Dim first = Evaluate()
               ' Models appear in the report in definition order.
               Assert.Equal({"M1", "M2", "M3"}, first.Keys)
               ' The name at the end of the report is the model with the highest parsed value.
               Assert.Equal({"M2", "M2"}, {Best(), first.OrderBy(Function(m) m.Value).Last().Key})
               ' Only Base's Displacement and RatedBHP lines change, which moves the best model
               ' from M2 to M1.
               Define({Rvf(Base, "Displacement = 0.6", "RatedBHP = 2500"), T1, T2})
               Dim second = Evaluate()
               Assert.Equal("M1", Best())
               Assert.True(second("M1") > second("M2") AndAlso first("M1") < first("M2"))
           End Sub)
    End Sub

    <Fact>
    Public Sub EscapeEndsTheRunEarly()
        Ui(Sub()
               Define({Base, T1})
               ' Index 3 picks a setting whose run is still going when the timer fires 300 ms
               ' later.
               main.ComboBox1.SelectedIndex = 3
               Dim running As Boolean, escape As New Timer With {.Interval = 300, .Enabled = True}
               AddHandler escape.Tick, Sub()
                                           ' Stopping first makes the handler run only once.
                                           escape.Stop()
                                           ' While the run is in progress, the progress bar is
                                           ' visible and Evaluate is disabled.
                                           running = main.ProgressBar1.Visible AndAlso Not main.cmdEvaluate.Enabled
                                           Raise(main, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                                       End Sub
               ' The tick happens during this call, so the Escape key press arrives in the middle
               ' of the run.
               main.cmdEvaluate.PerformClick()
               Assert.True(running AndAlso main.cmdEvaluate.Enabled)
               Assert.Equal("User ended test early.", main.txtReport.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub FixedLoadStepMustBePickedAndExistAndIsUsedAlone()
        Ui(Sub()
               ' A private copy of T1, so the file can be replaced later without touching T1.
               Dim own As String = Rvf(T1)
               Define({own, T1})
               Dim free = Evaluate()
               ' Both models use the same content, so without a fixed step their values are equal.
               Assert.Equal(free("M2"), free("M1"))
               ' Column 4 turns on the fixed load step for model 1 without choosing a step.
               Edit(4, True)
               ' The refused run must leave the report as it was.
               main.txtReport.Text = "kept"
               main.cmdEvaluate.PerformClick()
               Assert.Equal({"No Fixed Load Step defined for model M1", "kept"}, {said.Last(), main.txtReport.Text})
               ' Item 4 of model 1's own load-step list is chosen as the fixed step.
               Edit(5, CType(main.Grid1(5, 0), DataGridViewComboBoxCell).Items(4))
               Dim fixd = Evaluate()
               Assert.True(fixd("M1") < fixd("M2"))
               ' Replacing the file with Base means the chosen step may no longer be in it, so the
               ' run refuses with sBadFixedLS.
               IO.File.Copy(Base, own, True)
               main.cmdEvaluate.PerformClick()
               Assert.StartsWith(Res("sBadFixedLS"), said.Last())
               Assert.Contains("Report needs to be executed.", main.txtReport.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub TextFilePointsAreFilteredByRangesAndMaxDifference()
        Ui(Sub()
               Define({Base, T1})
               main.chkUseTextFilePoints.Checked = True
               ' The points file goes next to a fresh copy in its own folder and does not exist
               ' yet, which gives the first message.
               Dim points As String = Rvf(Base) & ".txt"
               main.OpenTextFileDialog.FileName = points
               main.cmdEvaluate.PerformClick()
               Assert.Equal("Text file doesn't exist.", said.Last())
               ' Each line is "Ps<TAB>Pd". Of these four points, two pass the range filter.
               IO.File.WriteAllLines(points, {"100" & vbTab & "500", "200" & vbTab & "900", "30" & vbTab & "500", "100" & vbTab & "1300"})
               ' The count is of models in the report; the number of points is read from the
               ' report text below.
               Assert.Equal(2, Evaluate().Count)
               Assert.Contains(": 2 (from text file)", main.txtReport.Text)
               main.chkUseMaxPressDiff.Checked = True
               ' With a maximum Pd − Ps of 500, only one of the two remaining points is kept; for
               ' example 100/500 has a difference of 400.
               main.UnitConvert22.ReturnValue = 500
               Evaluate()
               Assert.Contains(": 1 (from text file)", main.txtReport.Text)
               ' This point is rejected by the ranges even though its difference, 470, is within
               ' 500.
               IO.File.WriteAllLines(points, {"30" & vbTab & "500"})
               main.cmdEvaluate.PerformClick()
               Assert.Equal({"No points were valid in text file!", "No valid points."}, {said.Last(), main.txtReport.Text})
               main.chkUseTextFilePoints.Checked = False
               main.UnitConvert22.ReturnValue = 5000 ' the ranges' highest Pd still bounds the draw: every point runs
               main.cmdEvaluate.PerformClick()
               ' The literal " 100: " is counted in the report produced from generated points.
               Assert.Equal(2, Text.RegularExpressions.Regex.Matches(main.txtReport.Text, " 100: ").Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub SpecialModeTakesTheBetterFileAndLogsFailedPoints()
        Ui(Sub()
               ' A copy with a rated BHP of 1.
               Dim weak As String = Rvf(Base, "RatedBHP = 1")
               ' Each model has a primary and a secondary file. M1 and M2 get Base and a test
               ' file, M3 gets the weak copy twice, and M3 then produces no report block.
               Define({Base, Base, weak}, {T1, T2, weak})
               Dim totals = Evaluate()
               Assert.True(totals("M1") > totals("M2") AndAlso Not totals.ContainsKey("M3"))
               ' The label is double-clicked before the run whose failed points are then looked
               ' for in the log file.
               Raise(main.Label11, "OnDoubleClick", EventArgs.Empty)
               Dim log As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "/PressureFileLog.txt"
               ' Deleting the log first means the assertion sees only this run's lines.
               IO.File.Delete(log)
               main.chkUseTextFilePoints.Checked = True
               main.OpenTextFileDialog.FileName = weak & ".txt"
               ' A single point that the weak model is expected to fail.
               IO.File.WriteAllText(weak & ".txt", "100" & vbTab & "500")
               Evaluate()
               Assert.Contains("Failed at Ps = 100, Pd = 500", IO.File.ReadAllText(log))
           End Sub)
    End Sub

    <Fact>
    Public Sub OtherBaseConditionsWarnAndTheLabelRepeatsIt()
        Ui(Sub()
               ' Both the base pressure and the atmospheric pressure differ from the common
               ' settings, so the run shows the mismatch warning and then the atmospheric pressure
               ' question.
               Define({Rvf(Base, "BasePressure = 15.025", "AtmPressure = 13.5"), T1})
               Assert.Equal(2, Evaluate().Count)
               Assert.Contains(said, Function(s) s.StartsWith("WARNING: Viewer file Pressure base condition does NOT match"))
               Assert.Contains(said, Function(s) s.EndsWith("Would you like to use the Common Atmospheric Pressure (Yes) for this model?"))
               Assert.True(main.lblBaseConditions.Visible)
               ' Clicking the label shows the same warning again as a message box.
               Raise(main.lblBaseConditions, "OnClick", EventArgs.Empty)
               Assert.Contains("WARNING: Viewer file Pressure base condition does NOT match", said.Last())
           End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheKernelVersion()
        Ui(Sub()
               Dim shown As String = Nothing
               WhenShown(Of AboutForm)(Sub(f)
                                           shown = f.lblKernelVers.Text
                                           ' The form is closed inside the handler, so the menu
                                           ' click returns.
                                           f.Close()
                                       End Sub)
               main.mnuAbout.PerformClick()
               Assert.StartsWith("Kernel Version: Stand-in kernel", shown)
               ' In the program My.Application.Info (the copyright line's source) reads Evaluator.exe; here it would read the test runner.
               Assert.Equal("©2001-2014 Contoso Ltd.", New ApplicationServices.AssemblyInfo(GetType(AboutForm).Assembly).Copyright)
           End Sub)
    End Sub

    <Fact>
    Public Sub FirstRunCopiesTheSamplesAndTheSampleEvaluates()
        ' A fresh HOME under the temp folder, so the first-run copy has nowhere to go but the new
        ' sample folder.
        Dim home As String = IO.Path.GetTempPath() & Guid.NewGuid().ToString("N"), demo As String = home & "/NORLETEC Demo Files/eRCM Evaluator"
        ' Only the language is preset and the licence is not accepted, so the licence window
        ' appears and is clicked below.
        PresetRegistry(home, "Language=en-US")
        ' The program runs as a separate Mono process with its own HOME; the assembly path is
        ' quoted because it may contain spaces.
        Dim run As New ProcessStartInfo("mono", """" & GetType(MainForm).Assembly.Location & """") With {.UseShellExecute = False}
        run.EnvironmentVariables("HOME") = home
        Using program As Process = Process.Start(run)
            ' Up to 120 tries 500 ms apart (about a minute). Each try clicks the licence window at
            ' a fixed point if it is there, and the loop ends once the sample folder holds four
            ' files.
            For tries As Integer = 1 To 120
                Dim window As String = LicenceWindow()
                If window IsNot Nothing Then XDoTool("mousemove --window " & window & " 362 353 click 1")
                If IO.Directory.Exists(demo) AndAlso IO.Directory.GetFiles(demo).Length = 4 Then Exit For
                Threading.Thread.Sleep(500)
            Next
            If Not program.HasExited Then program.Kill()
        End Using
        Assert.Equal({"Base Model.rvf", "Sample.eef2", "Test-1.rvf", "Test-2.rvf"}, IO.Directory.GetFiles(demo).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f))
        Ui(Sub()
               ' The sample project is loaded through the private loader, using the path placed in
               ' Helpers._filePath.
               Helpers._filePath = demo & "/Sample.eef2"
               GetType(MainForm).GetMethod("LoadEvaluatorFile", Hidden).Invoke(main, {})
               ' Reset to 0 after loading, because loading sets the combo box from the file.
               main.ComboBox1.SelectedIndex = 0
               Assert.Equal({"Base Model", "Test-1", "Test-2"}, Evaluate().Keys)
               Assert.Equal("Test-1", Best())
           End Sub)
    End Sub
End Class
