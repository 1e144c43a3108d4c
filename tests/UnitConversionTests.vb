''' <summary>The unit jobs of the range boxes and Define Models, driven through MainForm as a user would.</summary>
Public Class UnitConversionTests

    ''' <summary>Types into a box's value field as a user does.</summary>
    Private Shared Sub TypeInto(ByVal box As UnitConversion.UnitConvert, ByVal text As String)
        ' Sets Modified before Text, so code that reacts to the text change finds the field
        ' flagged as edited, as it would be after typing. Only the first TextBox inside the box is
        ' used.
        With box.Controls.OfType(Of TextBox)().First()
            .Modified = True
            .Text = text
        End With
    End Sub

    ''' <summary>
    ''' Sets the selection by the item itself, so the combo's selection events fire as they would
    ''' for a user's pick. The string must match a list entry exactly, spaces included, as in "° C".
    ''' </summary>
    Private Shared Sub PickUnit(ByVal box As UnitConversion.UnitConvert, ByVal unit As String)
        box.Controls.OfType(Of ComboBox)().First().SelectedItem = unit
    End Sub

    ''' <summary>A fresh main window (its message about the runner's arguments answered).</summary>
    Private Shared Function ShowMain() As MainForm
        ' Resets the key with the licence accepted and the language set to en-US, so neither
        ' question appears before the main window.
        FreshRegistry()
        ' Armed before Show: the message about the runner's arguments is modal, and the polling
        ' timer needs to be running when that message's loop starts.
        AnswerMessage(New List(Of String))
        ' The My.Forms default instance. Each test closes its window at the end, so the next
        ' access here yields a new form rather than the disposed one.
        Dim main As MainForm = Evaluator.My.MyProject.Forms.MainForm
        main.Show()
        Return main
    End Function

    ''' <summary>Options > Define Models: fill, then Continue.</summary>
    Private Shared Sub DefineModels(ByVal main As MainForm, ByVal fill As Action(Of DefineModelsForm))
        ' Registered before the menu click because the dialog is modal: PerformClick does not
        ' return until Continue closes it, and the timer fires inside the dialog's message loop.
        WhenShown(Of DefineModelsForm)(Sub(d)
                                           fill(d)
                                           d.cmdContinue.PerformClick()
                                       End Sub)
        main.mnuDefineUnits.PerformClick()
    End Sub

    ''' <summary>Closes the main window, answering the unsaved-changes question.</summary>
    Private Shared Sub CloseUnsaved(ByVal main As MainForm)
        ' The closing question is modal, so its answer must be armed before Close is called.
        AnswerMessage(New List(Of String))
        main.Close()
    End Sub

    ''' <summary>
    ''' Finds the box by its name among the controls of gbRanges, e.g. n = 8 gives "UnitConvert8". A
    ''' name that is not there yields Nothing.
    ''' </summary>
    Private Shared Function Box(ByVal main As MainForm, ByVal n As Integer) As UnitConversion.UnitConvert
        Return CType(main.gbRanges.Controls("UnitConvert" & n), UnitConversion.UnitConvert)
    End Function

    ''' <summary>
    ''' Reads the window's private change flag by reflection, since nothing public exposes it.
    ''' </summary>
    Private Shared Function DataChanged(ByVal main As MainForm) As Boolean
        Return CBool(GetType(MainForm).GetField("_dataChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main))
    End Function

    <Fact>
    Public Sub PsigReadsTheSameAfterMetricAndBackOnScreenAndInTheSavedFile()
        ' A unique temporary name, so runs never collide over one file.
        Dim saved As String = IO.Path.Combine(IO.Path.GetTempPath(), "units-" & Guid.NewGuid().ToString("N") & ".eef2")
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     TypeInto(main.UnitConvert0, "123.456")
                     main.mnuMetric.PerformClick()
                     ' The display converts, e.g. 123.456 psig gives 8.512 bar, while Config below
                     ' keeps the psi value.
                     Assert.Equal("8.512", main.UnitConvert0.ActualText) ' 123.456 / 14.50377
                     Assert.Equal("bar", main.UnitConvert22.DisplayUnit)
                     Assert.Equal("bar", main.lblPressDiffUnits.Text)
                     Assert.Equal("° C", main.UnitConvert19.DisplayUnit)
                     ' The default 80 °F becomes (80 − 32) × 5 / 9 = 26.667 °C.
                     Assert.Equal("26.667", main.UnitConvert21.ActualText) ' 80 deg F
                     Assert.Equal("MMscmd", main.UnitConvert23.DisplayUnit)
                     Assert.Equal(123.456F, Helpers.Config.SuctionPressure.Minimum)
                     Assert.Equal(99999.0F, Helpers.Config.MaxPressureDifference)
                     main.mnuEnglishUnits.PerformClick()
                     Assert.Equal("123.456", main.UnitConvert0.ActualText)
                     Assert.Equal("psi", main.lblPressDiffUnits.Text)
                     Assert.Equal("80.000", main.UnitConvert21.ActualText)
                     Assert.Equal(123.456F, Helpers.Config.SuctionPressure.Minimum)
                     ' Points the save at the temporary file.
                     Helpers._filePath = saved
                     main.mnuSaveFile.PerformClick()
                     CloseUnsaved(main)
                 End Sub)
        Using reader As New IO.BinaryReader(IO.File.OpenRead(saved))
            ' Reads 1 + 50 + 2 + 6 + 3 = 62 length-prefixed strings (indices 0 to 61). The units
            ' checked are the English ones, because the switch back happened before saving. The
            ' next value is a Single.
            Dim texts As String() = Enumerable.Range(0, 1 + 50 + 2 + 6 + 3).Select(Function(i) reader.ReadString()).ToArray()
            Assert.Equal("psiG", texts(51)) ' the Ps/Pd unit, then the temperature, flow-limit and flow units
            Assert.Equal("° F", texts(53))
            Assert.Equal("MMscfd", texts(61))
            Assert.Equal(123.456F, reader.ReadSingle()) ' lowest Ps
        End Using
        IO.File.Delete(saved)
    End Sub

    <Fact>
    Public Sub PickingAUnitKeepsItsGroupInStep()
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     ' Picking on one pressure box moves the others to kPaG. Box 22 takes the
                     ' absolute form kPaA, and the label shows plain kPa.
                     PickUnit(main.UnitConvert3, "kPaG")
                     Assert.All({main.UnitConvert0, main.UnitConvert1, main.UnitConvert2}, Sub(b) Assert.Equal("kPaG", b.DisplayUnit))
                     Assert.Equal("kPaA", main.UnitConvert22.DisplayUnit)
                     Assert.Equal("kPa", main.lblPressDiffUnits.Text)
                     ' 99999 psi × 6.894757 ≈ 689469 kPa, checked to zero decimals.
                     Assert.Equal(689469.0F, main.UnitConvert22.DisplayValue, 0) ' 99999 psi
                     PickUnit(main.UnitConvert13, "K")
                     ' Range(8, 14) covers boxes 8 through 21, the temperature group.
                     Assert.All(Enumerable.Range(8, 14), Sub(i) Assert.Equal("K", Box(main, i).DisplayUnit))
                     PickUnit(main.UnitConvert5, "rad/s")
                     Assert.Equal("rad/s", main.UnitConvert4.DisplayUnit)
                     PickUnit(main.UnitConvert7, "fraction")
                     Assert.Equal("fraction", main.UnitConvert6.DisplayUnit)
                     ' Changing the unit of box 7 also converts box 6's shown value: 100 % becomes
                     ' 1.000.
                     Assert.Equal("1.000", main.UnitConvert6.ActualText) ' 100 %
                     Assert.True(DataChanged(main))
                     CloseUnsaved(main)
                 End Sub)
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextBoxAndAnEditHidesTheLastRun()
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     Dim field As TextBox = main.UnitConvert0.Controls.OfType(Of TextBox)().First()
                     field.Focus()
                     ' Calls Control's protected OnKeyDown with Enter, as a key press would, so
                     ' the box's own key handling moves the focus.
                     GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(field, {New KeyEventArgs(Keys.Enter)})
                     Assert.True(main.UnitConvert1.ContainsFocus)
                     ' Shows the last-run progress bar and label, so the edit below can be seen to
                     ' hide them.
                     main.ProgressBar1.Visible = True
                     main.Label14.Visible = True
                     ' Moving focus alone must not count as a change.
                     Assert.False(DataChanged(main))
                     TypeInto(main.UnitConvert1, "250")
                     Assert.False(main.ProgressBar1.Visible)
                     Assert.False(main.Label14.Visible)
                     Assert.True(DataChanged(main))
                     CloseUnsaved(main)
                 End Sub)
    End Sub

    <Fact>
    Public Sub DefineModelsPressuresShareAUnitAndTheAtmosphereReachesThePressureBoxes()
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     TypeInto(main.UnitConvert0, "100")
                     Dim pairUnit As String = Nothing, shownBase As String = Nothing
                     ' Inside the dialog, choosing kPaA for the base pressure also sets the
                     ' atmosphere box to kPaA. The base is shown as 14.7 × 6.894757 ≈ 101.35 kPa.
                     DefineModels(main, Sub(d)
                                            PickUnit(d.UnitConvertBasePress, "kPaA")
                                            pairUnit = d.UnitConvertAtmPress.DisplayUnit
                                            shownBase = d.UnitConvertBasePress.ActualText
                                            TypeInto(d.UnitConvertAtmPress, "90")
                                        End Sub)
                     Assert.Equal("kPaA", pairUnit)
                     Assert.Equal("101.35", shownBase) ' 14.7 psia
                     ' 90 kPa / 6.894757 ≈ 13.053 psia is stored as the atmosphere.
                     Assert.Equal(13.053F, Helpers.Config.AtmPressure, 3)
                     PickUnit(main.UnitConvert1, "psiA")
                     ' The new atmosphere is used for gauge to absolute: 100 psig + 13.053 =
                     ' 113.053 psiA. Box 2 shows 13.053, which is the atmosphere alone.
                     Assert.Equal("113.053", main.UnitConvert0.ActualText)
                     Assert.Equal("13.053", main.UnitConvert2.ActualText)
                     CloseUnsaved(main)
                 End Sub)
    End Sub

    <Fact>
    Public Sub MaxPressureDifferenceCheckBoxUnlocksItsBox()
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     ' Box 22 starts locked. The check box toggles both the lock and the back
                     ' colour (White when unlocked, Gainsboro when locked).
                     Assert.True(main.UnitConvert22.LockText)
                     main.chkUseMaxPressDiff.Checked = True
                     Assert.False(main.UnitConvert22.LockText)
                     Assert.Equal(Drawing.Color.White, main.UnitConvert22.TextBackColor)
                     main.chkUseMaxPressDiff.Checked = False
                     Assert.True(main.UnitConvert22.LockText)
                     Assert.Equal(Drawing.Color.Gainsboro, main.UnitConvert22.TextBackColor)
                     CloseUnsaved(main)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ReportGivesTheFlowInTheFlowBoxUnit()
        Dim model As String = IO.Path.Combine(IO.Path.GetTempPath(), "units-" & Guid.NewGuid().ToString("N") & ".rvf")
        ' A model file of "key = value" lines whose path the Define Models grid takes in its first
        ' row, column 3.
        IO.File.WriteAllText(model, String.Join(vbLf, "Stages = 2", "AtmPressure = 14.7", "BasePressure = 14.65", "BaseTemperatureR = 519.67",
            "Z = 0.9971", "SpecificGravity = 0.585", "MoleWeight = 16.947", "RatedBHP = 1000", "Displacement = 0.35",
            "Range = 50, 300, 400, 1200, 900, 1200, 0.9, 1.0", "StageTemperatures1 = 60, 120", "StageTemperatures2 = 100, 130", "LoadStep1 = All closed, 8"))
        Dim totals As New List(Of Double)
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     DefineModels(main, Sub(d) d.Grid1(3, 0).Value = model)
                     ' Single-valued ranges: both runs give one flow at every point.
                     For Each n As Integer In Enumerable.Range(0, 12)
                         ' n \ 2 gives each value to a pair: boxes 0 and 1 get 100, boxes 10 and
                         ' 11 get 110. Each pair has equal values, so each range is one point.
                         TypeInto(Box(main, n), {"100", "500", "1000", "100", "80", "110"}(n \ 2))
                     Next
                     For Each unit As String In {"MMscfd", "MMscmd"}
                         PickUnit(main.UnitConvert23, unit)
                         ' Evaluate shows a message box, answered here before the click.
                         AnswerMessage(New List(Of String))
                         main.cmdEvaluate.PerformClick()
                         ' Takes the number before ": … (unit)" in the report, so each run's total
                         ' is read in its own unit.
                         Dim found = Text.RegularExpressions.Regex.Match(main.txtReport.Text, "([-\d.,]+): [^\r\n]*\(" & unit & "\)")
                         Assert.True(found.Success, main.txtReport.Text)
                         totals.Add(Double.Parse(found.Groups(1).Value, Globalization.NumberStyles.Number))
                     Next
                     CloseUnsaved(main)
                 End Sub)
        IO.File.Delete(model)
        ' The first total must be large enough for the two-decimal comparison below to mean
        ' something.
        Assert.True(totals(0) > 100, totals(0).ToString())
        ' 1 m3 = 35.31467 ft3; metric standard 14.69595 psia and 518.67 R; the model's base 14.65 psia and 519.67 R.
        Assert.Equal(totals(0) / 35.31467 * (14.65 / 14.69595) * (518.67 / 519.67), totals(1), 2)
    End Sub

    <Fact>
    Public Sub RangeBoxesConvertGaugeAbsoluteVacuumAndTemperature()
        RunOnSta(Sub()
                     Dim main As MainForm = ShowMain()
                     ' With an atmosphere of 12 psia, −5 psig shows as 7.000 psiA.
                     Helpers.ApplyAtmPressure(main, 12.0F) ' an atmosphere other than the standard one
                     TypeInto(main.UnitConvert0, "-5")
                     PickUnit(main.UnitConvert1, "psiA")
                     Assert.Equal("7.000", main.UnitConvert0.ActualText)
                     TypeInto(main.UnitConvert2, "20")
                     ' ReturnValue is in psig: 20 psiA − 12 = 8.
                     Assert.Equal(8.0F, main.UnitConvert2.ReturnValue) ' psig
                     PickUnit(main.UnitConvert1, "inHgVac")
                     ' 5 psi × 2.03602 ≈ 10.180 inHg of vacuum.
                     Assert.Equal("10.180", main.UnitConvert0.ActualText) ' 5 psi below the atmosphere
                     TypeInto(main.UnitConvert1, "20")
                     ' 20 inHgVac / 2.03602 ≈ 9.823 psi below the atmosphere, so −9.823 psig.
                     Assert.Equal(-9.823F, main.UnitConvert1.ReturnValue, 3)
                     PickUnit(main.UnitConvert1, "barA")
                     ' 7 psia / 14.50377 ≈ 0.483 barA.
                     Assert.Equal("0.483", main.UnitConvert0.ActualText)
                     PickUnit(main.UnitConvert9, "° C")
                     TypeInto(main.UnitConvert8, "100")
                     ' 100 °C gives 212 °F, and −40 gives −40 on both scales.
                     Assert.Equal(212.0F, main.UnitConvert8.ReturnValue)
                     TypeInto(main.UnitConvert9, "-40")
                     Assert.Equal(-40.0F, main.UnitConvert9.ReturnValue)
                     PickUnit(main.UnitConvert9, "K")
                     ' 100 °C in kelvin is 373.150.
                     Assert.Equal("373.150", main.UnitConvert8.ActualText)
                     CloseUnsaved(main)
                 End Sub)
    End Sub
End Class
