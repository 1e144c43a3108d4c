Option Explicit On

Imports System.Math
Imports System.IO

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs every model over the same set of operating points and ranks them by the flow they
    ''' reach. Models are numbered 1 to 50 in the state arrays, while grid rows start at 0.
    ''' </summary>
    Private Sub RunEvaluation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEvaluate.Click
        '/////////////////////////////////////////////////////////////////////////////////////////
        '//BEGIN Evaluate all options across the entire operating range at each suction pressure.//
        '/////////////////////////////////////////////////////////////////////////////////////////

        Dim modelIndex As Integer
        Dim pointIndex As Integer
        Dim lineText As String
        Dim maxCount As Double
        Dim speed As Single
        Dim index As Integer
        Dim bestModel As Integer
        Dim maxRatio As Double
        Dim baseTs As Single
        Dim suctionPressure As Single
        Dim dischargePressure As Single
        Dim minSuction As Single
        Dim testSuction As Single
        Dim stepSize As Single
        Dim bhpLimit As Single
        Dim stageTemps(6) As Single

        Dim frameTorque As Single
        Dim minDischarge As Single
        Dim loadStep As Single
        Dim secondLoadStep As Single
        Dim secondBhpLimit As Single

        Dim totalRuns As Single
        Dim runCounter As Single
        Dim failureLog As String
        Dim dialogBox As New NORLETEC_Message_Box.NORLETECMsgBox

        Dim suctionPoints As New List(Of Single)
        Dim dischargePoints As New List(Of Single)
        Dim suctionIndex As Integer
        Dim dischargeIndex As Integer

        Dim pointCount As Single
        Dim evaluatedModels As Integer
        Dim progressCounter As Integer
        Dim coveredPoints As Integer
        Dim fields As String()
        Dim useSecondKernel As Boolean
        Dim firstFlow As Double
        Dim secondFlow As Double
        Dim modelsFound As Integer

        ' Runs before any UI or state change, so returning early here leaves nothing to restore.
        If Not ComputeRanges() Then Exit Sub

        'Check to see if load steps exist for all models
        For index = 0 To Grid1.RowCount - 1
            ' A model flagged in column 4 must have a fixed step picked in column 5. The entry
            ' "Load Steps" means none was picked, so the whole run stops before anything is
            ' computed.
            If Grid1.Item(4, index).Value = True Then
                If CType(Grid1.Item(5, index), DataGridViewComboBoxCell).Value = "Load Steps" Then
                    'No fixed load defined... Do not run model
                    dialogBox.Display("No Fixed Load Step defined for model " & Grid1.Item(0, index).Value, MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"))
                    Exit Sub
                End If
            End If
        Next

        'Check to see if txt file exists
        If chkUseTextFilePoints.Checked AndAlso File.Exists(OpenTextFileDialog.FileName) = False Then
            dialogBox.Display("Text file doesn't exist.", MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"))
            Exit Sub
        End If

        ' Every early exit below must restore the cursor, button, progress bar and label that are
        ' changed from here on.
        Me.Cursor = Cursors.WaitCursor

        'Disable Evaluate button
        cmdEvaluate.Enabled = False

        'Setup Progress bar
        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Label14.Visible = True

        'Enable evaluation
        _escapePressed = False

        'Initialize variables
        With Helpers.Config
            ResetCalculationState()

            ' Minutes since midnight, from 0 up to 1440. For example, 13:30 gives 810. It seeds
            ' the random draws, so runs started in the same minute repeat the same points.
            .RandomSeed = Now.Subtract(Today).TotalSeconds / 60 '//Store simple minutes current.
            'Update Progress Bar ASAP
            txtReport.Text = "Working..."
            txtReport.Refresh()

            Randomize(.RandomSeed) '//set seed based on minutes every minute, different each minute;
            Rnd(1)   '//get first random number

            CopyControlsToState()

            'Batch run, do cases where text file has Ps/Pd pairs defined
            bestModel = -1
            runCounter = 0
            If chkUseTextFilePoints.Checked Then
                Try
                    Using sr As New StreamReader(File.Open(OpenTextFileDialog.FileName, FileMode.Open, FileAccess.Read))
                        ' Reads to end of file. Each line must hold Ps and Pd separated by a tab.
                        ' A line without a tab makes fields(1) throw, and the Catch below then
                        ' abandons the whole run.
                        While sr.Peek <> -1
                            lineText = sr.ReadLine
                            fields = lineText.Split(vbTab)
                            'Only include if Ps/Pd within possible range
                            If ParseSingle(fields(0)) >= .SuctionPressure.Minimum And
                                ParseSingle(fields(0)) <= .SuctionPressure.Maximum AndAlso
                                (ParseSingle(fields(1)) >= .DischargePressure.Minimum And
                                ParseSingle(fields(1)) <= .DischargePressure.Maximum) Then

                                ' The difference test is strict, so a pair whose difference equals
                                ' .MaxPressureDifference exactly is dropped.
                                If chkUseMaxPressDiff.Checked Then
                                    'Include only if Pd-Ps is within Max press diff
                                    If Abs(ParseSingle(fields(1)) - ParseSingle(fields(0))) < .MaxPressureDifference Then
                                        suctionPoints.Add(ParseSingle(fields(0)))
                                        dischargePoints.Add(ParseSingle(fields(1)))
                                        pointCount += 1 '//Number of valid points
                                    End If
                                Else
                                    suctionPoints.Add(ParseSingle(fields(0)))
                                    dischargePoints.Add(ParseSingle(fields(1)))
                                    pointCount += 1 '//Number of valid points
                                End If
                            End If
                        End While
                    End Using

                    ' After filtering, pointCount always equals the list lengths. The per-model
                    ' index into the lists therefore never runs past the end.
                    If pointCount = 0 Then
                        dialogBox.Display("No points were valid in text file!", MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"))
                        txtReport.Text = "No valid points."
                        Me.Cursor = Cursors.Default
                        Label14.Visible = False
                        cmdEvaluate.Enabled = True
                        ProgressBar1.Visible = False
                        txtReport.Tag = ""
                        Exit Sub
                    End If
                Catch ex As Exception
                    dialogBox.Display("Failed to read text file: " & ex.Message, MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"))
                    txtReport.Text = "Failed to read text file."
                    Me.Cursor = Cursors.Default
                    Label14.Visible = False
                    cmdEvaluate.Enabled = True
                    ProgressBar1.Visible = False
                    txtReport.Tag = ""
                    Exit Sub
                End Try
            Else
                ' Relies on implicit String-to-Single conversion of the combo text.
                pointCount = ComboBox1.Text
            End If

            'Count how many tests will be run (we don't count loading and unloading steps, since these are constant increments...
            totalRuns = 0

            lblBaseConditions.Visible = False

            _accumulatedWarnings = ""

            'Calculate total number of runs, so that we don't guess incorrectly
            For modelIndex = 1 To ModelCount
                ' First pass only counts runs for the progress bar. Each loadable model adds
                ' pointCount runs.
                If LoadPrimaryViewerFile(modelIndex, True) Then
                    totalRuns += pointCount 'add number of blue points
                End If
                ' Any model failing this check aborts the run before any model is evaluated.
                If IsLoadStepValid(modelIndex) = False Then
                    Me.Cursor = Cursors.Default
                    Label14.Visible = False
                    cmdEvaluate.Enabled = True
                    ProgressBar1.Visible = False
                    txtReport.Tag = ""
                    ShowDefaultReport()
                    Exit Sub
                End If
            Next

            'Iterate through every model
            For modelIndex = 1 To ModelCount
                .ModelEvaluated(modelIndex) = LoadPrimaryViewerFile(modelIndex, False)

                ' The second kernel takes part only in special mode and this model's file
                ' loaded.
                If .SpecialMode And .ModelEvaluated(modelIndex) Then
                    useSecondKernel = True
                Else
                    useSecondKernel = False
                End If

                If .LowestSuction(modelIndex) > 0 Then
                    ' Floor for the Ps step-down. A positive per-model lowest Ps can lower it below
                    ' the range's lowest Ps, but never below the file's. For example, lowest Ps 40,
                    ' range minimum 50 and _modelMinSuction 30 give Max(Min(40, 50), 30) = 40.
                    minSuction = Max(Min(.LowestSuction(modelIndex), .SuctionPressure.Minimum), _modelMinSuction)
                Else 'Use either user input (in _modelMinSuction...)
                    minSuction = Max(.SuctionPressure.Minimum, _modelMinSuction)
                End If

                Me.Cursor = Cursors.WaitCursor

                'Check to see if DP exists for model
                If .ModelEvaluated(modelIndex) = True Then 'exists
                    evaluatedModels += 1
                    ' Rnd with a negative argument followed by Randomize with the same seed
                    ' restarts the same random sequence. Each model therefore begins from
                    ' identical draws within this run.
                    Rnd(-1)
                    Randomize(.RandomSeed)

                    For pointIndex = 1 To pointCount
                        runCounter += 1
                        progressCounter += 1

                        'Update status bar
                        If progressCounter Mod 15 = 0 Then ProgressBar1.Value = runCounter / totalRuns * 100

                        'Initialize to no errors
                        FirstKernel.ACI_SetErrorsFound(0)
                        If useSecondKernel Then
                            SecondKernel.ACI_SetErrorsFound(0)
                        End If

                        '1. Set Base conditions.
                        FirstKernel.ACI_ChangeBaseConditions(.BasePressure, .BaseTemperature + 459.67)
                        ' Both kernels get the same base conditions. The +459.67 turns the °F
                        ' value into Rankine, so 60 °F becomes 519.67 °R.
                        If useSecondKernel Then
                            SecondKernel.ACI_ChangeBaseConditions(.BasePressure, .BaseTemperature + 459.67)
                        End If

                        '1-2 Set RPM
                        speed = Int(RandomBetween(.Speed.Minimum, .Speed.Maximum) + 0.5)
                        ' The drawn speed was rounded half up to a whole RPM, so 1199.5 becomes
                        ' 1200.
                        FirstKernel.ACI_ChangeSpeed(speed)
                        If useSecondKernel Then
                            SecondKernel.ACI_ChangeSpeed(speed)
                        End If
                        '1-3 Set Ambient Temperature
                        FirstKernel.ACI_ChangeAmbientTempF(RandomBetween(.AmbientTemperature.Minimum, .AmbientTemperature.Maximum))
                        If useSecondKernel Then
                            ' The second kernel gets its own draw, so its ambient temperature can
                            ' differ from the first kernel's. Each point also uses one more random
                            ' value when the second kernel is active.
                            SecondKernel.ACI_ChangeAmbientTempF(RandomBetween(.AmbientTemperature.Minimum, .AmbientTemperature.Maximum))
                        End If

                        '1-b Set Engine Frame Torque
                        '    Frame Torque in kNm * (Km/Nm) = kNm / 100  (this gets BHP in HP)
                        frameTorque = RandomBetween(.Torque.Minimum, .Torque.Maximum)
                        FirstKernel.ACI_SetFrameRatedTorque(frameTorque * 0.01)
                        If useSecondKernel Then
                            SecondKernel.ACI_SetFrameRatedTorque(frameTorque * 0.01)
                        End If

                        'CHANGED 1/16/2017: Make sure that Max Allowed BHP is per BCA.
                        FirstKernel.ACI_SetFrameMaxAllowedBHP(FirstKernel.ACI_FindMaxAllowedBHP(FirstKernel.ACI_CurrentRPM()))
                        ' ACI_FindMaxAllowedBHP is fed the kernel's current RPM, so this must come
                        ' after the speed change above.
                        If useSecondKernel Then
                            SecondKernel.ACI_SetFrameMaxAllowedBHP(SecondKernel.ACI_FindMaxAllowedBHP(SecondKernel.ACI_CurrentRPM()))
                        End If
                        '1-c Set stress limit tolerance for frame torque.
                        bhpLimit = FirstKernel.ACI_FrameMaxAllowedBHP() * 1.005
                        ' Allows 0.5% over the frame limit. A 1000 HP limit gives 1005 HP.
                        If useSecondKernel Then
                            secondBhpLimit = SecondKernel.ACI_FrameMaxAllowedBHP() * 1.005
                        End If

                        '2. Set stage 1 suction temp Ts1
                        baseTs = RandomBetween(.StageTemperatures(1).Minimum, .StageTemperatures(1).Maximum)
                        ' The same Ts1 is passed again on every operating-condition change in the
                        ' step-down loop below.
                        FirstKernel.ACI_SetStageDataBaseTs(1, baseTs)
                        If useSecondKernel Then
                            SecondKernel.ACI_SetStageDataBaseTs(1, baseTs)
                        End If
                        '3. Set suction pressure
                        suctionPressure = RandomBetween(.SuctionPressure.Minimum, .SuctionPressure.Maximum)
                        If Not chkUseMaxPressDiff.Checked Then
                            dischargePressure = RandomBetween(Max(suctionPressure, .DischargePressure.Minimum), .DischargePressure.Maximum)     'Highest of Ps and lowest Pd (user-defined)
                        Else
                            ' Pd is drawn between Max(Ps, lowest Pd) and the lower of Ps + maximum
                            ' difference and the highest Pd. With Ps 100, Pd 150 to 1000 and difference
                            ' 200, the range is 150 to 300. If that upper end falls below the lower bound,
                            ' the range collapses to that bound: Ps 100, lowest Pd 350 and difference 200 give 350.
                            dischargePressure = Max(suctionPressure, .DischargePressure.Minimum)     'Highest of Ps and lowest Pd (user-defined)
                            minDischarge = suctionPressure + .MaxPressureDifference
                            dischargePressure = RandomBetween(dischargePressure, Max(Min(minDischarge, .DischargePressure.Maximum), dischargePressure))
                        End If

                        ' The random Ps/Pd draws above still happen in file mode. The later stage
                        ' temperature draws therefore follow the same sequence whatever the
                        ' pressure source is.
                        If chkUseTextFilePoints.Checked Then
                            suctionPressure = suctionPoints(suctionIndex)
                            dischargePressure = dischargePoints(dischargeIndex)
                            suctionIndex += 1
                            dischargeIndex += 1
                        End If

                        '3a. Set 5 suction temperatures to act as base temperatures
                        For index = 2 To 6
                            'Set all array values for future use
                            stageTemps(index) = RandomBetween(.StageTemperatures(index).Minimum, .StageTemperatures(index).Maximum)
                            'Set equipment
                            If index <= FirstKernel.NumberOfStages Then
                                ' Stages beyond the kernel's count are skipped, but their
                                ' temperatures are still drawn so the random sequence stays
                                ' aligned. The cooled gas of stage n-1 is set to stage n's suction
                                ' temperature.
                                FirstKernel.ACI_SetStageDataBaseTs(index, stageTemps(index))
                                FirstKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                FirstKernel.ACI_SetStageDataGasCooledTempF(index - 1, stageTemps(index))
                            End If
                            If useSecondKernel Then
                                If index <= SecondKernel.NumberOfStages Then
                                    SecondKernel.ACI_SetStageDataBaseTs(index, stageTemps(index))
                                    SecondKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                    SecondKernel.ACI_SetStageDataGasCooledTempF(index - 1, stageTemps(index))
                                End If
                            End If
                        Next

                        '3b. Move suction pressure sequentially down from the chosen value
                        'For testing points function, don't iterate down in Ps...
                        If .StepDownSuction(modelIndex) Then
                            ' The step is 1/50 of the distance to the lowest Ps, at least 1. Ps
                            ' 300 and lowest Ps 50 give a step of 5. The huge step used
                            ' otherwise makes the loop run only once, at the chosen Ps.
                            stepSize = Max((suctionPressure - .SuctionPressure.Minimum) / 50, 1)
                        Else
                            stepSize = 100000000
                        End If

                        '3c. Test down the load steps at a given suction pressure, pressure ratio, and suction temp set
                        '    to find the one with the maximum flow and still in range.

                        'Log which cases failed and why
                        failureLog = ""

                        ' Steps Ps down until one pass records a point. If Ps is already below
                        ' minSuction, the body never runs and the point adds no flow.
                        For testSuction = suctionPressure To minSuction Step -stepSize
                            ' Each pass rebuilds kernel state at load step 1 in this order:
                            ' clearances, then conditions, then stage temperatures, then
                            ' pressures. Only after that is a step looked up or applied.
                            FirstKernel.ACI_ImplementLoadStepClrs(1)

                            FirstKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(baseTs, testSuction, dischargePressure)
                            If useSecondKernel Then
                                SecondKernel.ACI_ImplementLoadStepClrs(1)
                                SecondKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(baseTs, testSuction, dischargePressure)
                            End If

                            'Set suction temps
                            For index = 2 To 6
                                FirstKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                If useSecondKernel Then
                                    SecondKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                End If
                            Next
                            'Assign pressures
                            FirstKernel.ACI_ImplementLoadStepPressures(1)
                            If useSecondKernel Then
                                SecondKernel.ACI_ImplementLoadStepPressures(1)
                            End If

                            'Find a load step that works...
                            If .FixedLoadStep(modelIndex) >= 0 And .SpecialMode = False Then
                                loadStep = .FixedLoadStep(modelIndex)
                            Else
                                loadStep = FirstKernel.FindOptimalLoadStep(2, 0, -1)
                                If useSecondKernel Then
                                    secondLoadStep = SecondKernel.FindOptimalLoadStep(2, 0, -1)
                                End If
                            End If

                            ' Cleared on every pass so a flow from a higher Ps is never carried
                            ' down.
                            firstFlow = 0
                            secondFlow = 0

                            'Test by shutting down load steps
                            If .SpecialMode = False Then
                                ' Single-kernel mode counts a point only with no errors and BHP
                                ' strictly under the limit. Otherwise it keeps stepping Ps down.
                                If loadStep >= 0 Then
                                    FirstKernel.ACI_SetErrorsFound(0)

                                    FirstKernel.ACI_ImplementLoadStepClrs(loadStep)
                                    FirstKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(baseTs, testSuction, dischargePressure)
                                    For index = 2 To 6
                                        FirstKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                    Next
                                    FirstKernel.ACI_ImplementLoadStepPressures(loadStep)
                                    'ASSUME drive pressure is NOT GLC
                                    FirstKernel.ACI_CalcSinglePoint(loadStep, False, False)
                                    'make sure that safe speed limit is not part of errors found
                                    If .IgnoreSafeSpeed(modelIndex) And FirstKernel.ACI_ErrorsFound() = 4194304 Then
                                        FirstKernel.ACI_SetErrorsFound(0)
                                    End If
                                    If FirstKernel.ACI_ErrorsFound() = 0 And FirstKernel.ACI_SinglePointUnitBHP() < bhpLimit Then 'one point is sufficient
                                        .TotalFlow(modelIndex) += FirstKernel.ACI_SinglePointUnitFlow()
                                        .CoveredPoints(modelIndex) += 1
                                        Exit For
                                    End If
                                End If
                            Else
                                If loadStep >= 0 Then
                                    FirstKernel.ACI_SetErrorsFound(0)

                                    FirstKernel.ACI_ImplementLoadStepClrs(loadStep)
                                    FirstKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(baseTs, testSuction, dischargePressure)
                                    For index = 2 To 6
                                        FirstKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                    Next
                                    FirstKernel.ACI_ImplementLoadStepPressures(loadStep)
                                    'ASSUME drive pressure is NOT GLC
                                    FirstKernel.ACI_CalcSinglePoint(loadStep, False, False)
                                    'make sure that safe speed limit is not part of errors found
                                    If .IgnoreSafeSpeed(modelIndex) And FirstKernel.ACI_ErrorsFound() = 4194304 Then
                                        FirstKernel.ACI_SetErrorsFound(0)
                                    End If
                                    If FirstKernel.ACI_ErrorsFound() = 0 And FirstKernel.ACI_SinglePointUnitBHP() < bhpLimit Then 'one point is sufficient
                                        firstFlow = FirstKernel.ACI_SinglePointUnitFlow()
                                    End If
                                End If

                                ' The second kernel repeats the same sequence with its own step
                                ' and BHP limit.
                                If secondLoadStep >= 0 And useSecondKernel Then
                                    SecondKernel.ACI_SetErrorsFound(0)
                                    SecondKernel.ACI_ImplementLoadStepClrs(secondLoadStep)
                                    SecondKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(baseTs, testSuction, dischargePressure)
                                    For index = 2 To 6
                                        SecondKernel.ACI_ChangeSuctTempF(stageTemps(index), index, True)
                                    Next
                                    SecondKernel.ACI_ImplementLoadStepPressures(secondLoadStep)
                                    'ASSUME drive pressure is NOT GLC
                                    SecondKernel.ACI_CalcSinglePoint(secondLoadStep, False, False)
                                    'make sure that safe speed limit is not part of errors found
                                    If .IgnoreSafeSpeed(modelIndex) And SecondKernel.ACI_ErrorsFound() = 4194304 Then
                                        SecondKernel.ACI_SetErrorsFound(0)
                                    End If
                                    If SecondKernel.ACI_ErrorsFound() = 0 And SecondKernel.ACI_SinglePointUnitBHP() < secondBhpLimit Then 'one point is sufficient
                                        secondFlow = SecondKernel.ACI_SinglePointUnitFlow()
                                    End If
                                End If

                                'If optimal Load step point is valid and as good or better than non-optimal load point.
                                If loadStep >= 0 Or secondLoadStep >= 0 Then
                                    ' The point counts as covered once either kernel found a step,
                                    ' even if both flows stayed 0 after errors or overload. The
                                    ' step-down stops there.
                                    .TotalFlow(modelIndex) += Math.Max(firstFlow, secondFlow)
                                    .CoveredPoints(modelIndex) += 1
                                    Exit For
                                Else
                                    'No points found
                                    If Me.chkUseTextFilePoints.Checked Then
                                        'LOG WHICH point failed
                                        '        Log: Ps, Pd
                                        AppendLogEntry("Failed at Ps = " & testSuction & ", Pd = " & dischargePressure)
                                    End If
                                End If
                            End If
                        Next

                        '3f. Record errors found for Ps and Pd after run is computed.

                        If FirstKernel.ACI_ErrorsFound() <> 0 Then
                            'LOG WHICH point failed
                            failureLog = " at LS#/Ps/Pd/RPM/Ts1: " & Format(loadStep, "") & ", " & Format(suctionPressure, "") & ", " & Format(dischargePressure, "") & ", " & Format(FirstKernel.ACI_CurrentRPM(), "") & ", " & Format(baseTs, "")
                            failureLog = "ERROR(" & Format(FirstKernel.ACI_ErrorsFound(), "") & ")" & failureLog
                        ElseIf FirstKernel.ACI_SinglePointUnitBHP() >= bhpLimit Then
                            'LOG WHICH point failed
                            failureLog = " at LS#/Ps/Pd/RPM/Ts1: " & Format(loadStep, "") & ", " & Format(suctionPressure, "") & ", " & Format(dischargePressure, "") & ", " & Format(FirstKernel.ACI_CurrentRPM(), "") & ", " & Format(baseTs, "")
                            failureLog = "OVERLOAD" & failureLog
                        Else
                            If loadStep = -1 Then
                                'No loadstep
                                failureLog = " at Ps/Pd/RPM/Ts1: " & Format(suctionPressure, "") & ", " & Format(dischargePressure, "") & ", " & Format(FirstKernel.ACI_CurrentRPM(), "") & ", " & Format(baseTs, "")
                                failureLog = "No LS# (All bad, or All Overloaded)" & failureLog
                            Else
                                failureLog = ""
                            End If
                        End If

                        If failureLog <> "" Then failureLog = ""

                        ' Lets the Escape handler set _escapePressed and repaints the form. The
                        ' Evaluate button was disabled above, so a click cannot start a second run
                        ' inside this one.
                        Application.DoEvents()

                        If _escapePressed = True Then Exit For
                    Next
                End If

                If _escapePressed = True Then Exit For

                ' Each model walks the file points from the start, in the same order.
                suctionIndex = 0
                dischargeIndex = 0
            Next

            'If user terminated run, exit method
            If _escapePressed = True Then
                txtReport.Text = "User ended test early."
                Me.Cursor = Cursors.Default
                Label14.Visible = False
                cmdEvaluate.Enabled = True
                ProgressBar1.Visible = False
                txtReport.Tag = ""
                Exit Sub
            End If

            '4. Find maximum to highlight, if any (must be above at least one chosen model)
            maxCount = 0
            ' maxCount is the largest number of covered points of any model.
            For modelIndex = 1 To ModelCount
                If .CoveredPoints(modelIndex) > maxCount Then
                    maxCount = .CoveredPoints(modelIndex)
                End If
            Next

            ' Prevents division by zero below when no model covered any point.
            If maxCount = 0 Then maxCount = 1

            '5. Convert flow and report model with maximum flow (if any) and model with most tested cases (CPSR).
            maxRatio = -1
            ' All totals are divided by the same maxCount, so the ranking follows total flow, and
            ' uncovered points count as zero. For example, 4000 over 80 points against 4500 over
            ' 100 points, with maxCount 100, gives 40 against 45. The strict > keeps the lower
            ' model on a tie. Because every ratio beats -1, bestModel is at least 1 after this
            ' loop. Ranking uses the totals before unit conversion.
            For modelIndex = 1 To ModelCount
                If .TotalFlow(modelIndex) / maxCount > maxRatio Then
                    maxRatio = .TotalFlow(modelIndex) / maxCount
                    bestModel = modelIndex
                End If
            Next
            '6. Send overview and tested models to text box.   Convert flow units on the fly.
            txtReport.Text = ""
            For modelIndex = 1 To ModelCount
                ' Totals are treated as MMSCFD and converted to the display unit only for the
                ' report.
                .TotalFlow(modelIndex) = UnitConvert23.Convert(.TotalFlow(modelIndex), UnitConversion.UnitTypeEnum.TypeFlowRate, "MMSCFD", UnitConvert23.DisplayUnit)
            Next

            For modelIndex = 1 To ModelCount

                If .ModelEvaluated(modelIndex) Then
                    lineText = "Model-" & Convert.ToString(Grid1.Item(0, modelIndex - 1).Value) & ":" & vbCrLf

                    ' Only models with more than one covered point are printed in figures and
                    ' added to coveredPoints. A model with exactly one covered point is reported
                    ' like one with none.
                    If .CoveredPoints(modelIndex) > 1 Then
                        coveredPoints += .CoveredPoints(modelIndex)
                        lineText &= Strings.Right(Space(12) & Format(.CoveredPoints(modelIndex), "##,##0"), 12) & ": " & Helpers._resources.GetString("sReport05") & vbCrLf
                        lineText &= Strings.Right(Space(12) & Format(.TotalFlow(modelIndex), "###,###,###,##0.00"), 12) & ": " & Helpers._resources.GetString("sReport06") & " (" & UnitConvert23.DisplayUnit & ")" & vbCrLf
                        ' Average per covered point of this model.
                        lineText &= Strings.Right(Space(12) & Format(.TotalFlow(modelIndex) / .CoveredPoints(modelIndex), "#######0.00"), 12) & ": " & Helpers._resources.GetString("sReport07") & " (" & UnitConvert23.DisplayUnit & ")" & vbCrLf
                        ' Average over maxCount, the value used for ranking.
                        lineText &= Strings.Right(Space(12) & Format(.TotalFlow(modelIndex) / maxCount, "#######0.00"), 12) & ": " & Helpers._resources.GetString("sReport08") & " (" & UnitConvert23.DisplayUnit & ")" & vbCrLf
                    Else
                        lineText &= "  " & Helpers._resources.GetString("sReport04") & vbCrLf
                    End If

                    txtReport.Text = txtReport.Text & lineText
                End If
            Next

            modelsFound = 0
            For modelIndex = 1 To ModelCount
                If .ModelEvaluated(modelIndex) Then
                    modelsFound = 1
                    Exit For
                End If
            Next

            If modelsFound > 0 Then
                If chkUseTextFilePoints.Checked Then
                    txtReport.Text = txtReport.Text & vbCrLf & Helpers._resources.GetString("sReport10") & " " & pointCount & " (from text file)" & vbCrLf
                Else
                    txtReport.Text = txtReport.Text & vbCrLf & Helpers._resources.GetString("sReport10") & " " & ComboBox1.Text & vbCrLf
                End If
                txtReport.Text = txtReport.Text & " " & Helpers._resources.GetString("sReport11") & " " & Convert.ToString(Grid1.Item(0, bestModel - 1).Value)
            Else
                txtReport.Text = txtReport.Text & vbCrLf & Helpers._resources.GetString("sReport09")
            End If
            txtReport.Refresh()

            ' Compares coverage summed over all models with 60% of the combo box count, even in
            ' file mode. A count of 500 warns below 300.
            If coveredPoints < (ParseSingle(ComboBox1.Text) * 0.6) Then
                dialogBox.Display("Map coverage is less than 60%. Consider narrowing ranges. Keep torque range between 90% and 100%.", MsgBoxStyle.OkOnly, "Contoso eRCM Evaluator", "", Helpers._resources.GetString("sOk"))
            End If

        End With

        Me.Cursor = Cursors.Default
        ProgressBar1.Value = ProgressBar1.Maximum

        'Re-enable Evaluate button
        cmdEvaluate.Enabled = True

        '/////////////////////////////////////////////////////////////////////////////////////////
        '//END Evaluate all options across the entire operating range at each suction pressure.//
        '/////////////////////////////////////////////////////////////////////////////////////////
    End Sub

End Class
