' Loads a model's primary and secondary viewer files into the two calculation kernels, FirstKernel
' and SecondKernel, prepares each for a first calculation and reports problems to txtReport.
' LoadPrimaryViewerFile reads the path from Helpers.Config.Models(unitIndex) and runs a
' load-and-setup sequence on FirstKernel. When that succeeds and a secondary path is set, it calls
' LoadSecondaryViewerFile, which repeats the same sequence on SecondKernel. For unit 1 each load
' also pushes the file's atmospheric pressure and base conditions into the UnitConvert controls in
' gbRanges. On request each load compares the file's base and atmospheric conditions with the
' common ones in Helpers.Config, shows warnings and appends base mismatches to
' _accumulatedWarnings, then moves the kernel to the common base conditions.
Imports eRCM_Kernel
Imports NORLETEC_Message_Box

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Controls"
    ''' <summary>
    ''' Its DisplayUnit is the temperature unit in which base-temperature mismatches are shown; both
    ''' the file and common values are converted from deg F into it.
    ''' </summary>
    Friend WithEvents UnitConvert9 As UnitConversion.UnitConvert
    ''' <summary>
    ''' Made visible, and not hidden again by this code, once a viewer file's base pressure or
    ''' temperature differs from the common ones.
    ''' </summary>
    Friend WithEvents lblBaseConditions As System.Windows.Forms.Label
#End Region

#Region "Functions called by Multiple Subs"
    ''' <summary>
    ''' Loads the secondary viewer file of model unitIndex into SecondKernel and sets it up; returns
    ''' True only when the file exists, passes IsFileValid and SuccessfulFileLoad is set after the
    ''' trial calculation. An empty path returns False without logging anything, while a missing
    ''' file or failed load appends a "Unit-n: message" line to txtReport. checkBaseConditions turns
    ''' on the mismatch warnings and the atmospheric pressure prompt.
    ''' </summary>
    Private Function LoadSecondaryViewerFile(ByVal unitIndex As Integer, ByVal checkBaseConditions As Boolean) As Boolean
        Dim fileName As String
        Dim fileLoaded As Boolean = False
        ' The path is trimmed; an empty result means the model has no secondary file and nothing
        ' below runs.
        fileName = New String(CType(Trim(Helpers.Config.Models(unitIndex).SecondaryViewerFile), Char())) ' file to load
        Dim index As Integer
        Dim coUnitConvert As UnitConversion.UnitConvert
        Dim baseWarning As String = ""
        Dim atmWarning As String = ""
        Dim fileValue, commonValue As Single

        If fileName <> "" Then
            If IO.File.Exists(fileName) Then
                ' The gas count is set to one before the data is read; the composition from gas
                ' analysis 1 is applied further down.
                SecondKernel.ACI_SetNumGas(1)
                SecondKernel.ACI_LoadData(fileName)
                ' A rejected file ends the load before any setup; Format(unitIndex, "") gives a
                ' plain number, so unit 2 logs "Unit-2: " followed by the resource text.
                If Not SecondKernel.IsFileValid Then
                    LoadSecondaryViewerFile = False
                    fileName = Helpers._resources.GetString("sInvalidViewerFile")

                    If fileName <> "" Then
                        ' error loading viewer file, log no rateable message
                        txtReport.Text = txtReport.Text & vbNewLine & "Unit-" & Format(unitIndex, "") & ": " & fileName & vbNewLine
                    End If
                    Exit Function
                End If
                SecondKernel.ACI_SetupUnit()
                ' Only unit 1 drives the shared conversion controls: each pressure-type control
                ' among UnitConvert0 to UnitConvert23 in gbRanges takes this file's atmospheric
                ' pressure.
                If unitIndex = 1 Then
                    For index = 0 To 23
                        coUnitConvert = CType(FindControlByName(gbRanges, "UnitConvert" & CStr(index)), Global.UnitConversion.UnitConvert)
                        If coUnitConvert.DisplayUnitType = UnitConversion.UnitTypeEnum.TypePressure Then coUnitConvert.AtmPressure = SecondKernel.AtmPress ' set the atmospheric pressure
                    Next

                    ' The kernel is next set to these same file values, so the Z, specific gravity
                    ' and mole weight read from StageInfo row 1, columns 15 to 17, are computed on
                    ' the file's own basis before being copied into UnitConvert23.
                    UnitConvert23.BasePressurePSIA = SecondKernel.ACI_FrameBasePressAbsForFlow ' set for first unit so the change base conditions will not change flow
                    UnitConvert23.BaseTemperatureR = SecondKernel.ACI_FrameBaseTempRForFlow

                    SecondKernel.ACI_ChangeBaseConditions(SecondKernel.ACI_FrameBasePressAbsForFlow, SecondKernel.ACI_FrameBaseTempRForFlow)
                    ' set the specific gravity, mol weight and Z if was flow (it was set because base pressure and temp WAS set)
                    UnitConvert23.BaseZ = SecondKernel.StageInfo(1, 15)
                    UnitConvert23.SpecificGravity = SecondKernel.StageInfo(1, 16)
                    UnitConvert23.MoleWeight = SecondKernel.StageInfo(1, 17)
                End If

                ' set composition
                SecondKernel.ACI_SetupAGA8(SecondKernel.ACI_GasDataGasAnalysis(1), 0)

                ' Stage 1 is skipped because its suction temperature is set with the operating
                ' conditions below; stages 2 to NumberOfStages take column 11 of their own
                ' RangeInfo row. With one stage the loop does not run.
                For index = 2 To SecondKernel.NumberOfStages
                    SecondKernel.ACI_ChangeSuctTempF(SecondKernel.RangeInfo(index, 11), index, True) ' 11 is suction temperature
                Next

                ' This shared field is overwritten on each load, so when a secondary file follows
                ' a primary one, the secondary file's value is the one left.
                _modelMinSuction = SecondKernel.RangeInfo(1, 1)
                ' check if base conditions are different
                If checkBaseConditions Then

                    ' Config.BasePressure is compared in psia against the file's flow base
                    ' pressure with a 0.25 tolerance: 14.73 against 14.696 differs by 0.034 and
                    ' adds no warning. Both values are converted from psia to Config.PressureUnit
                    ' only for display.
                    If Math.Abs(Helpers.Config.BasePressure - SecondKernel.ACI_FrameBasePressAbsForFlow) > 0.25 Then
                        fileValue = CSng(UnitConvert23.Convert(CSng(SecondKernel.ACI_FrameBasePressAbsForFlow), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        commonValue = CSng(UnitConvert23.Convert(CSng(Helpers.Config.BasePressure), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        baseWarning &= "WARNING: Viewer file Pressure base condition does NOT match the Pressure base condition set in this program. "
                        baseWarning &= "This program uses the Common base conditions in the 'Define Models' window for all models. "
                        baseWarning &= "Viewer file Base Pressure: " & Format(fileValue, "#####0.00") & " " & Helpers.Config.PressureUnit & ", Common Base Pressure: " & Format(commonValue, "#####0.00") & " " & Helpers.Config.PressureUnit & vbNewLine
                        baseWarning &= "File:" & vbNewLine & SecondKernel.eRCMViewerFilename & vbNewLine & vbNewLine
                    End If

                    ' The file's base temperature is in Rankine, so 459.67 is subtracted to
                    ' compare in deg F: 519.67 R becomes 60 deg F, which against a common 68 deg F
                    ' differs by 8 and adds a warning.
                    If Math.Abs(Helpers.Config.BaseTemperature - (SecondKernel.ACI_FrameBaseTempRForFlow - 459.67)) > 0.25 Then
                        fileValue = CSng(UnitConvert23.Convert(CSng(SecondKernel.ACI_FrameBaseTempRForFlow - 459.67), UnitConversion.UnitTypeEnum.TypeTemperature, "deg F", UnitConvert9.DisplayUnit))
                        commonValue = CSng(UnitConvert23.Convert(CSng(Helpers.Config.BaseTemperature), UnitConversion.UnitTypeEnum.TypeTemperature, "deg F", UnitConvert9.DisplayUnit))
                        baseWarning &= "WARNING: Viewer file Temperature base condition does NOT match the Temperature base condition set in this program. "
                        baseWarning &= "This program uses the Common base conditions in the 'Define Models' window for all models. "
                        baseWarning &= "Viewer file Base Temperature: " & Format(fileValue, "####0.00") & " " & UnitConvert9.DisplayUnit & ", Common Base Temperature: " & Format(commonValue, "####0.00") & " " & UnitConvert9.DisplayUnit & vbNewLine
                        baseWarning &= "File:" & vbNewLine & SecondKernel.eRCMViewerFilename & vbNewLine & vbNewLine
                    End If
                    ' Pressure and temperature mismatches are combined into one text, kept in
                    ' _accumulatedWarnings, shown in an OK-only box and flagged by
                    ' lblBaseConditions.
                    If baseWarning <> "" Then ' message viewer file is different
                        ' log message to document

                        _accumulatedWarnings &= baseWarning

                        Dim baseMsgBox As New NORLETEC_Message_Box.NORLETECMsgBox
                        baseMsgBox.Display(baseWarning, MsgBoxStyle.OkOnly, "eRCM Unit Staging", "", Helpers._resources.GetString("sOk"), "", Nothing, Nothing)
                        lblBaseConditions.Visible = True
                    End If
                    ' Atmospheric pressure uses the same 0.25 tolerance and is checked
                    ' independently of the base warnings. Yes replaces the kernel's station
                    ' pressure with the common one, No keeps the file's, and this text is not
                    ' added to _accumulatedWarnings.
                    If Math.Abs(Helpers.Config.AtmPressure - SecondKernel.AtmPress) > 0.25 Then
                        fileValue = CSng(UnitConvert23.Convert(CSng(SecondKernel.AtmPress), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        commonValue = CSng(UnitConvert23.Convert(CSng(Helpers.Config.AtmPressure), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        atmWarning &= "WARNING: Viewer file Atmospheric Pressure does NOT match the Atmospheric Pressure set in this program. "
                        atmWarning &= "Although not required, it is recommended that all units use the same Atmospheric Pressure. "
                        atmWarning &= "Viewer file Atmospheric Pressure: " & Format(fileValue, "####0.00") & " " & Helpers.Config.PressureUnit & ", Common Atmospheric Pressure: " & Format(commonValue, "####0.00") & " " & Helpers.Config.PressureUnit & vbNewLine
                        atmWarning &= "File:" & vbNewLine & SecondKernel.eRCMViewerFilename & vbNewLine & vbNewLine
                        atmWarning &= "Would you like to use the Common Atmospheric Pressure (Yes) for this model?"
                        Dim atmMsgBox As New NORLETECMsgBox
                        If atmMsgBox.Display(atmWarning, MsgBoxStyle.YesNo, "eRCM Unit Staging", "Yes", "No", "", Nothing, Nothing) = MsgBoxResult.Yes Then
                            SecondKernel.ACI_SetStationATMPressure(Helpers.Config.AtmPressure)
                        End If
                    End If
                End If
                ' Runs on every load that got past validation, whether or not checkBaseConditions
                ' is set. The comparisons above must come first, while the kernel still reports
                ' the file's own base values.
                SecondKernel.ACI_ChangeBaseConditions(Helpers.Config.BasePressure, Helpers.Config.BaseTemperature)
                ' change ambient temperature to 60 degF
                SecondKernel.ACI_ChangeAmbientTempF(60)
                ' The stage-1 operating point comes from RangeInfo row 1: speed from column 6,
                ' then columns 11, 1 and 3 in the Ts1, Ps1, Pd order of the next call, followed by
                ' a single-point calculation.
                SecondKernel.ACI_ChangeSpeed(SecondKernel.RangeInfo(1, 6))
                SecondKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(SecondKernel.RangeInfo(1, 11), SecondKernel.RangeInfo(1, 1), SecondKernel.RangeInfo(1, 3))
                SecondKernel.ACI_CalcSinglePoint(1, False, False)
                ' validate range(1) for this file
                SecondKernel.ChangeOpCondition(SecondKernel.RangeInfo(1, 1), SecondKernel.RangeInfo(1, 3), SecondKernel.RangeInfo(1, 6), 80.0#, 120, 120, 120, 120, 120)
                ' In this single-line If the Else branch covers both statements after the colon,
                ' so fileLoaded becomes True only when SuccessfulFileLoad is set; otherwise
                ' fileName carries the error text logged below.
                If Not SecondKernel.SuccessfulFileLoad Then fileName = Helpers._resources.GetString("sInvalidViewerFile") Else fileName = "" : fileLoaded = True

            Else
                ' For a missing file only the lookup error is logged and the kernel is not
                ' touched.
                fileName = Helpers._resources.GetString("sFileFindError")
            End If

            ' fileName now holds an error message or is empty; an empty value, including an empty
            ' resource string, logs nothing.
            If fileName <> "" Then
                txtReport.Text = txtReport.Text & vbNewLine & "Unit-" & Format(unitIndex, "") & ": " & fileName & vbNewLine
            End If
        End If
        LoadSecondaryViewerFile = fileLoaded
    End Function

    ''' <summary>
    ''' Runs the same load, validation, unit-1 setup, base-condition check and trial calculation as
    ''' LoadSecondaryViewerFile, but on FirstKernel with the model's ViewerFile path. After a
    ''' successful load it also loads the secondary file when the model names one, and the value
    ''' returned is the primary load's outcome. With checkBaseConditions set, a model with two files
    ''' can raise the warnings twice, once per file.
    ''' </summary>
    Private Function LoadPrimaryViewerFile(ByVal unitIndex As Integer, ByVal checkBaseConditions As Boolean) As Boolean
        Dim fileName As String
        Dim fileLoaded As Boolean = False
        fileName = New String(CType(Trim(Helpers.Config.Models(unitIndex).ViewerFile), Char())) ' file to load
        Dim index As Integer
        Dim coUnitConvert As UnitConversion.UnitConvert
        Dim baseWarning As String = ""
        Dim atmWarning As String = ""
        Dim fileValue, commonValue As Single

        If fileName <> "" Then
            If IO.File.Exists(fileName) Then
                FirstKernel.ACI_SetNumGas(1)
                FirstKernel.ACI_LoadData(fileName)
                If Not FirstKernel.IsFileValid Then
                    LoadPrimaryViewerFile = False
                    fileName = Helpers._resources.GetString("sInvalidViewerFile")

                    If fileName <> "" Then
                        ' error loading viewer file, log no rateable message
                        txtReport.Text = txtReport.Text & vbNewLine & "Unit-" & Format(unitIndex, "") & ": " & fileName & vbNewLine
                    End If
                    Exit Function
                End If
                FirstKernel.ACI_SetupUnit()
                ' The primary file sets the unit-1 conversion controls first; a secondary file
                ' loaded afterwards repeats these steps with its own values, and those are the
                ' ones left.
                If unitIndex = 1 Then
                    For index = 0 To 23
                        coUnitConvert = CType(FindControlByName(gbRanges, "UnitConvert" & CStr(index)), Global.UnitConversion.UnitConvert)
                        If coUnitConvert.DisplayUnitType = UnitConversion.UnitTypeEnum.TypePressure Then coUnitConvert.AtmPressure = FirstKernel.AtmPress ' set the atmospheric pressure
                    Next

                    UnitConvert23.BasePressurePSIA = FirstKernel.ACI_FrameBasePressAbsForFlow ' set for first unit so the change base conditions will not change flow
                    UnitConvert23.BaseTemperatureR = FirstKernel.ACI_FrameBaseTempRForFlow

                    FirstKernel.ACI_ChangeBaseConditions(FirstKernel.ACI_FrameBasePressAbsForFlow, FirstKernel.ACI_FrameBaseTempRForFlow)
                    ' set the specific gravity, mol weight and Z if was flow (it was set because base pressure and temp WAS set)
                    UnitConvert23.BaseZ = FirstKernel.StageInfo(1, 15)
                    UnitConvert23.SpecificGravity = FirstKernel.StageInfo(1, 16)
                    UnitConvert23.MoleWeight = FirstKernel.StageInfo(1, 17)
                End If

                ' set composition
                FirstKernel.ACI_SetupAGA8(FirstKernel.ACI_GasDataGasAnalysis(1), 0)

                For index = 2 To FirstKernel.NumberOfStages
                    FirstKernel.ACI_ChangeSuctTempF(FirstKernel.RangeInfo(index, 11), index, True) ' 11 is suction temperature
                Next

                _modelMinSuction = FirstKernel.RangeInfo(1, 1)
                ' check if base conditions are different
                If checkBaseConditions Then

                    If Math.Abs(Helpers.Config.BasePressure - FirstKernel.ACI_FrameBasePressAbsForFlow) > 0.25 Then
                        fileValue = CSng(UnitConvert23.Convert(CSng(FirstKernel.ACI_FrameBasePressAbsForFlow), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        commonValue = CSng(UnitConvert23.Convert(CSng(Helpers.Config.BasePressure), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        baseWarning &= "WARNING: Viewer file Pressure base condition does NOT match the Pressure base condition set in this program. "
                        baseWarning &= "This program uses the Common base conditions in the 'Define Models' window for all models. "
                        baseWarning &= "Viewer file Base Pressure: " & Format(fileValue, "#####0.00") & " " & Helpers.Config.PressureUnit & ", Common Base Pressure: " & Format(commonValue, "#####0.00") & " " & Helpers.Config.PressureUnit & vbNewLine
                        baseWarning &= "File:" & vbNewLine & FirstKernel.eRCMViewerFilename & vbNewLine & vbNewLine
                    End If

                    If Math.Abs(Helpers.Config.BaseTemperature - (FirstKernel.ACI_FrameBaseTempRForFlow - 459.67)) > 0.25 Then
                        fileValue = CSng(UnitConvert23.Convert(CSng(FirstKernel.ACI_FrameBaseTempRForFlow - 459.67), UnitConversion.UnitTypeEnum.TypeTemperature, "deg F", UnitConvert9.DisplayUnit))
                        commonValue = CSng(UnitConvert23.Convert(CSng(Helpers.Config.BaseTemperature), UnitConversion.UnitTypeEnum.TypeTemperature, "deg F", UnitConvert9.DisplayUnit))
                        baseWarning &= "WARNING: Viewer file Temperature base condition does NOT match the Temperature base condition set in this program. "
                        baseWarning &= "This program uses the Common base conditions in the 'Define Models' window for all models. "
                        baseWarning &= "Viewer file Base Temperature: " & Format(fileValue, "####0.00") & " " & UnitConvert9.DisplayUnit & ", Common Base Temperature: " & Format(commonValue, "####0.00") & " " & UnitConvert9.DisplayUnit & vbNewLine
                        baseWarning &= "File:" & vbNewLine & FirstKernel.eRCMViewerFilename & vbNewLine & vbNewLine
                    End If
                    If baseWarning <> "" Then ' message viewer file is different
                        ' log message to document

                        _accumulatedWarnings &= baseWarning

                        Dim baseMsgBox As New NORLETEC_Message_Box.NORLETECMsgBox
                        baseMsgBox.Display(baseWarning, MsgBoxStyle.OkOnly, "eRCM Unit Staging", "", Helpers._resources.GetString("sOk"), "", Nothing, Nothing)
                        lblBaseConditions.Visible = True
                    End If
                    If Math.Abs(Helpers.Config.AtmPressure - FirstKernel.AtmPress) > 0.25 Then
                        fileValue = CSng(UnitConvert23.Convert(CSng(FirstKernel.AtmPress), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        commonValue = CSng(UnitConvert23.Convert(CSng(Helpers.Config.AtmPressure), UnitConversion.UnitTypeEnum.TypePressure, "psia", Helpers.Config.PressureUnit))
                        atmWarning &= "WARNING: Viewer file Atmospheric Pressure does NOT match the Atmospheric Pressure set in this program. "
                        atmWarning &= "Although not required, it is recommended that all units use the same Atmospheric Pressure. "
                        atmWarning &= "Viewer file Atmospheric Pressure: " & Format(fileValue, "####0.00") & " " & Helpers.Config.PressureUnit & ", Common Atmospheric Pressure: " & Format(commonValue, "####0.00") & " " & Helpers.Config.PressureUnit & vbNewLine
                        atmWarning &= "File:" & vbNewLine & FirstKernel.eRCMViewerFilename & vbNewLine & vbNewLine
                        atmWarning &= "Would you like to use the Common Atmospheric Pressure (Yes) for this model?"
                        Dim atmMsgBox As New NORLETECMsgBox
                        If atmMsgBox.Display(atmWarning, MsgBoxStyle.YesNo, "eRCM Unit Staging", "Yes", "No", "", Nothing, Nothing) = MsgBoxResult.Yes Then
                            FirstKernel.ACI_SetStationATMPressure(Helpers.Config.AtmPressure)
                        End If
                    End If
                End If
                FirstKernel.ACI_ChangeBaseConditions(Helpers.Config.BasePressure, Helpers.Config.BaseTemperature)
                ' change ambient temperature to 60 degF
                FirstKernel.ACI_ChangeAmbientTempF(60)
                FirstKernel.ACI_ChangeSpeed(FirstKernel.RangeInfo(1, 6))
                FirstKernel.ACI_ChangeOperatingConditionsTs1Ps1PdN(FirstKernel.RangeInfo(1, 11), FirstKernel.RangeInfo(1, 1), FirstKernel.RangeInfo(1, 3))
                FirstKernel.ACI_CalcSinglePoint(1, False, False)
                ' validate range(1) for this file
                FirstKernel.ChangeOpCondition(FirstKernel.RangeInfo(1, 1), FirstKernel.RangeInfo(1, 3), FirstKernel.RangeInfo(1, 6), 80.0#, 120, 120, 120, 120, 120)
                If Not FirstKernel.SuccessfulFileLoad Then fileName = Helpers._resources.GetString("sInvalidViewerFile") Else fileName = "" : fileLoaded = True

            Else
                fileName = Helpers._resources.GetString("sFileFindError")
            End If

            If fileName <> "" Then
                txtReport.Text = txtReport.Text & vbNewLine & "Unit-" & Format(unitIndex, "") & ": " & fileName & vbNewLine
            End If
        End If
        ' The secondary file is tried only after the primary one loaded, and a missing or failing
        ' secondary file logs its own message to txtReport.
        If fileLoaded Then
            fileName = New String(CType(Trim(Helpers.Config.Models(unitIndex).SecondaryViewerFile), Char()))
            If fileName <> "" Then
                LoadPrimaryViewerFile = LoadPrimaryViewerFile And LoadSecondaryViewerFile(unitIndex, checkBaseConditions)
            End If
        End If
        LoadPrimaryViewerFile = fileLoaded
    End Function
#End Region

    ''' <summary>
    ''' _isSettingRanges is raised for the duration of ComputeRanges.
    ''' </summary>
    Private Sub SetRangesFromModels(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutoSetRanges.Click
        ' The flag is raised just before and lowered just after ComputeRanges, so it reads True
        ' only while that call runs.
        _isSettingRanges = True
        ComputeRanges()
        _isSettingRanges = False
    End Sub
End Class
