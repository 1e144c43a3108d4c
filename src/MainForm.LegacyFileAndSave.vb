' Loads an older line-based settings file into the shared Helpers.Config and this form's controls,
' and saves the current settings as a binary stream. LoadLegacyFile reads the fixed order of
' values, pushing each into Config and into its UnitConvert box, then fills Grid1 through
' RefreshLegacyGrid. SaveFile first runs CopyControlsToState so that Config matches the controls,
' then writes Config with a BinaryWriter. Both paths clear _dataChanged only on success. A file
' written by SaveFile is not in the text layout LoadLegacyFile reads.
Option Strict On
Option Explicit On

Imports UnitConversion
Imports System.IO
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadLegacyFile()
        Dim i As Integer
        Dim line As String
        ' _isLoading stays set for the whole load and is cleared on both the success path and the
        ' error path.
        _isLoading = True
        Text = "NORLETEC's eRCM Evaluator Software  File: " & ShortenPath(Helpers._filePath, 80)
        Try
            Using reader As New StreamReader(Helpers._filePath)
                With Helpers.Config
                    ' The first ten lines hold one viewer path per model, indexed 1 to 10. Each
                    ' path is trimmed before it is checked and stored.
                    For i = 1 To 10
                        line = reader.ReadLine()
                        line = Trim(line)
                        If Not line = "" Then
                            ' When Dir finds nothing at the stored path, a new path is built with
                            ' GetPathPart from parts of the loaded file's own path and the stored
                            ' path.
                            If Dir(line) = "" Then
                                line = GetPathPart(Helpers._filePath, True) & GetPathPart(line, False)
                            End If
                        End If
                        .Models(i).ViewerFile = line.ToCharArray()
                        PopulateLoadSteps(i)
                    Next i

                    ' English units are switched on before any value is read, so every number that
                    ' follows is taken in imperial units.
                    mnuEnglishUnits.Checked = True

                    Call SetImperialUnits()
                    line = reader.ReadLine()
                    .SuctionPressure.Minimum = ParseSingle(line)
                    ' Round-tripping through Format rounds the shown value. For example, 101.327
                    ' becomes "101.33" and then 101.33.
                    UnitConvert0.DisplayValue = CSng(Format(.SuctionPressure.Minimum, "####0.00"))
                    line = reader.ReadLine()
                    .SuctionPressure.Maximum = ParseSingle(line)
                    UnitConvert1.DisplayValue = CSng(Format(.SuctionPressure.Maximum, "####0.00"))
                    line = reader.ReadLine()
                    .DischargePressure.Minimum = ParseSingle(line)
                    UnitConvert2.DisplayValue = CSng(Format(.DischargePressure.Minimum, "####0.00"))
                    line = reader.ReadLine()
                    .DischargePressure.Maximum = ParseSingle(line)
                    UnitConvert3.DisplayValue = CSng(Format(.DischargePressure.Maximum, "####0.00"))
                    line = reader.ReadLine()
                    .Speed.Minimum = ParseSingle(line)
                    UnitConvert4.DisplayValue = CSng(Format(.Speed.Minimum, "###0"))
                    line = reader.ReadLine()
                    .Speed.Maximum = ParseSingle(line)
                    UnitConvert5.DisplayValue = CSng(Format(.Speed.Maximum, "###0"))
                    line = reader.ReadLine()
                    .Torque.Minimum = ParseSingle(line)
                    UnitConvert6.DisplayValue = CSng(Format(.Torque.Minimum, "##0.0"))
                    line = reader.ReadLine()
                    .Torque.Maximum = ParseSingle(line)
                    UnitConvert7.DisplayValue = CSng(Format(.Torque.Maximum, "##0.0"))

                    ' Stage i uses UnitConvert(6+2i) for its minimum and UnitConvert(7+2i) for its
                    ' maximum. Stage 1 maps to controls 8 and 9, and stage 6 maps to controls 18
                    ' and 19.
                    For i = 1 To 6
                        Dim uc As UnitConvert
                        uc = CType(Me.FindControlByName(gbRanges, ("UnitConvert" & CStr(6 + (2 * i)))), UnitConvert)
                        line = reader.ReadLine()
                        .StageTemperatures(i).Minimum = ParseSingle(line)
                        uc.DisplayValue = CSng(Format(.StageTemperatures(i).Minimum, "##0.0"))
                        uc = CType(Me.FindControlByName(gbRanges, ("UnitConvert" & CStr(7 + (2 * i)))), UnitConvert)
                        line = reader.ReadLine()
                        .StageTemperatures(i).Maximum = ParseSingle(line)
                        uc.DisplayValue = CSng(Format(.StageTemperatures(i).Maximum, "##0.0"))
                    Next i
                    line = reader.ReadLine()
                    .PointCountIndex = CInt(ParseSingle(line))
                    ComboBox1.SelectedIndex = .PointCountIndex
                    ' Everything after the point count is optional. Peek returns -1 at end of
                    ' stream, so shorter files stop at the first missing block.
                    If reader.Peek() <> -1 Then
                        line = reader.ReadLine()
                        .AmbientTemperature.Minimum = ParseSingle(line)
                        UnitConvert20.DisplayValue = CSng(Format(.AmbientTemperature.Minimum, "##0.0"))
                        line = reader.ReadLine()
                        .AmbientTemperature.Maximum = ParseSingle(line)
                        UnitConvert21.DisplayValue = CSng(Format(.AmbientTemperature.Maximum, "##0.0"))
                        ' If the file ends right after the ambient range, the Else branch gives
                        ' defaults to the step-down and ignore-speed arrays. If it ends before the
                        ' ambient range, those arrays keep whatever Config already held.
                        If reader.Peek() <> -1 Then
                            ' Ten pairs of lines follow, each a step-down flag and a fixed load
                            ' step for models 1 to 10. CBool accepts both "True"/"False" text and
                            ' numbers.
                            For i = 1 To 10
                                line = reader.ReadLine()
                                .StepDownSuction(i) = CBool(line)
                                line = reader.ReadLine()
                                .FixedLoadStep(i) = CInt(ParseSingle(line))
                            Next i
                            If reader.Peek() <> -1 Then
                                For i = 1 To 10
                                    line = reader.ReadLine()
                                    .IgnoreSafeSpeed(i) = CBool(line)
                                    line = reader.ReadLine()
                                    .LowestSuction(i) = ParseSingle(line)
                                Next i

                                If reader.Peek() <> -1 Then
                                    line = reader.ReadLine()
                                    .MaxPressureDifference = ParseSingle(line)
                                    UnitConvert22.DisplayValue = CSng(Format(.MaxPressureDifference, "#########0.0"))
                                Else
                                    ' A file without the last value gets 99999 as its maximum
                                    ' pressure difference.
                                    .MaxPressureDifference = 99999.0F
                                    UnitConvert22.DisplayValue = CSng(Format(.MaxPressureDifference, "#########0.0"))
                                End If

                            Else ' Initialize ignore-speed to false and lowest Ps to zero.
                                For i = 1 To 10
                                    .IgnoreSafeSpeed(i) = False
                                    .LowestSuction(i) = 0.0F 'Initialize to zero
                                Next i
                            End If

                        Else ' Initialize as if no file exists
                            For i = 1 To 10
                                .StepDownSuction(i) = False
                                ' A load step of -1 marks a row with no fixed load step. RefreshLegacyGrid
                                ' treats any step of 0 or less the same way.
                                .FixedLoadStep(i) = -1
                            Next i
                            For i = 1 To 10
                                .IgnoreSafeSpeed(i) = False
                                .LowestSuction(i) = 0.0F 'Initialize to zero
                            Next i
                        End If
                    End If
                    mnuEnglishUnits.Checked = True
                End With
            End Using
        Catch ex As Exception
            ' After a read or parse error the form is reset, the flags are cleared, and the method
            ' returns before Grid1 is filled.
            MsgBox("An error has occured. Contact NORLETEC for help", MsgBoxStyle.OkOnly, "eRCM Evaluator")
            Call ResetForm()
            _dataChanged = False
            _isLoading = False
            Exit Sub
        End Try
        ' Grid rows 0 to 9 map to models 1 to 10, so each row's column 6 shows that model's viewer
        ' path.
        For i = 0 To 9
            Grid1.Item(6, i).Value = New String(Helpers.Config.Models(i + 1).ViewerFile)
        Next i
        Call RefreshLegacyGrid()
        _dataChanged = False
        _isLoading = False
    End Sub

    ''' <summary>
    ''' Copies the per-model flags in Config into Grid1 rows 0 to 9. Column 1 is step-down, column 2
    ''' is lowest suction, column 3 is ignore safe speed, column 4 is the fixed-step check box, and
    ''' column 5 is the load-step combo.
    ''' </summary>
    Private Sub RefreshLegacyGrid()
        Dim i As Integer
        With Helpers.Config
            For i = 0 To 9
                ' Disabled rows show a lowest Ps of 0 in a grey read-only cell. The stored value is not
                ' changed.
                If .StepDownSuction(i + 1) = True Then
                    Grid1.Item(1, i).Value = True
                    Grid1.Item(2, i).Style.BackColor = Color.White
                    Grid1.Item(2, i).Value = Format(.LowestSuction(i + 1), "###0.0")
                    Grid1.Item(2, i).ReadOnly = False
                Else
                    Grid1.Item(1, i).Value = False
                    Grid1.Item(2, i).Style.BackColor = Color.LightGray
                    Grid1.Item(2, i).Value = 0
                    Grid1.Item(2, i).ReadOnly = True
                End If
                If .IgnoreSafeSpeed(i + 1) = True Then
                    Grid1.Item(3, i).Value = True
                Else
                    Grid1.Item(3, i).Value = False
                End If
                If .FixedLoadStep(i + 1) > 0 Then
                    Grid1.Item(5, i).Style.BackColor = Color.White
                    ' The stored step is used as an index into the combo's Items. A step of 3
                    ' selects Items(3), so the step must not exceed the item count.
                    CType(Grid1.Item(5, i), DataGridViewComboBoxCell).Value = CType(Grid1.Item(5, i), DataGridViewComboBoxCell).Items(.FixedLoadStep(i + 1))
                    Grid1.Item(5, i).ReadOnly = False
                    Grid1.Item(4, i).Value = True
                Else
                    ' A step of 0 or less shows Items(0), greys the combo and locks it.
                    CType(Grid1.Item(5, i), DataGridViewComboBoxCell).Value = CType(Grid1.Item(5, i), DataGridViewComboBoxCell).Items(0)
                    Grid1.Item(5, i).Style.BackColor = Color.LightGray
                    Grid1.Item(5, i).ReadOnly = True
                    Grid1.Item(4, i).Value = False
                End If
            Next i
            ' The format here keeps one decimal, matching the "#########0.0" format the loader
            ' uses for this value.
            UnitConvert22.DisplayValue = CSng(Format(.MaxPressureDifference, "####0.0"))
        End With

    End Sub

    ''' <summary>
    ''' Writes the settings to the given stream. The caller must have set Helpers._filePath, which
    ''' is used for the caption and the read-only check.
    ''' </summary>
    Private Sub SaveFile(ByVal stream As IO.Stream)
        Dim messageBox As NORLETEC_Message_Box.NORLETECMsgBox
        Dim i As Integer
        Dim value As String = ""

        messageBox = New NORLETEC_Message_Box.NORLETECMsgBox
        Text = "NORLETEC's eRCM Evaluator Software  File: " & ShortenPath(Helpers._filePath, 80)

        ' A read-only target file stops the save before Config is touched, and _dataChanged stays
        ' set.
        If File.Exists(Helpers._filePath) Then 'ReadOnly
            If (GetAttr(Helpers._filePath) And FileAttribute.ReadOnly) <> 0 Then
                messageBox.Display(Helpers._resources.GetString("sSaveError00"), MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"), "", Nothing, Nothing)
                Exit Sub
            End If
        End If
        ' Control values are copied into Config first, so the writes below serialise what is on
        ' screen.
        Call CopyControlsToState()
        Try
            ' The writer is disposed at the end of the Using block, which also closes the stream
            ' passed in. Each string is written with a length prefix.
            Using writer As New BinaryWriter(stream)
                writer.Write("NORLETEC's eRCM Evaluator")
                With Helpers.Config
                    ' A reader of this stream must follow the same order. That order is the header
                    ' string, ModelCount viewer paths, then the unit strings for suction,
                    ' discharge, the six stages, ambient, pressure difference and flow, then the
                    ' numeric ranges.
                    For i = 1 To ModelCount
                        value = New String(.Models(i).ViewerFile)
                        ' In Visual Basic, comparing a string with Nothing is also true for an
                        ' empty string, so a missing or empty path is written as a single space.
                        If value = Nothing Then writer.Write(" ") Else writer.Write(value)
                    Next i
                    value = New String(.SuctionPressureUnit)
                    writer.Write(value)
                    value = New String(.DischargePressureUnit)
                    writer.Write(value)
                    For i = 1 To 6
                        value = New String(.StageTemperatureUnits(i).Data)
                        writer.Write(value)
                    Next i
                    value = New String(.AmbientTemperatureUnit)
                    writer.Write(value)
                    value = New String(.PressureDifferenceUnit)
                    writer.Write(value)
                    value = New String(.FlowUnit)
                    writer.Write(value)

                    writer.Write(.SuctionPressure.Minimum)
                    writer.Write(.SuctionPressure.Maximum)
                    writer.Write(.DischargePressure.Minimum)
                    writer.Write(.DischargePressure.Maximum)
                    writer.Write(.Speed.Minimum)
                    writer.Write(.Speed.Maximum)
                    writer.Write(.Torque.Minimum)
                    writer.Write(.Torque.Maximum)

                    For i = 1 To 6
                        writer.Write(.StageTemperatures(i).Minimum)
                        writer.Write(.StageTemperatures(i).Maximum)
                    Next i
                    ' The point count index is written between the stage temperatures and the
                    ' ambient range. In the legacy text layout it is read at the same position.
                    writer.Write(.PointCountIndex)
                    writer.Write(.AmbientTemperature.Minimum)
                    writer.Write(.AmbientTemperature.Maximum)
                    For i = 1 To ModelCount
                        writer.Write(.StepDownSuction(i))
                        ' A load step of 0 is rewritten in Config itself to -1 before writing, so
                        ' the change remains after the save.
                        If .FixedLoadStep(i) = 0 Then .FixedLoadStep(i) = -1
                        writer.Write(.FixedLoadStep(i))
                        writer.Write(.IgnoreSafeSpeed(i))
                        writer.Write(.LowestSuction(i))
                    Next i
                    writer.Write(.MaxPressureDifference)
                    ' Column 0 of every grid row is saved as text. Convert.ToString turns an empty
                    ' cell into an empty string.
                    For i = 0 To ModelCount - 1
                        value = Convert.ToString(Grid1.Item(0, i).Value)
                        writer.Write(value)
                    Next i
                    writer.Write(.AtmPressure)
                    writer.Write(.SpecialMode)
                    ' The secondary viewer paths come last and follow the same single-space rule
                    ' as the main paths.
                    For i = 1 To ModelCount
                        value = New String(.Models(i).SecondaryViewerFile)
                        If value = Nothing Then writer.Write(" ") Else writer.Write(value)
                    Next i
                End With
            End Using
        Catch ex As Exception
            MsgBox("An error has occured. Contact NORLETEC for help", MsgBoxStyle.OkOnly, "eRCM Evaluator")
            Exit Sub
        End Try

        _dataChanged = False
    End Sub

    ''' <summary>
    ''' Copies every range control and unit choice into Helpers.Config. The stage controls are found
    ''' by name in gbRanges with the same numbering the loader uses.
    ''' </summary>
    Private Sub CopyControlsToState()
        Dim i As Integer
        Dim uc As UnitConvert
        Dim unit As String

        With Helpers.Config

            .SuctionPressure.Minimum = UnitConvert0.ReturnValue
            .SuctionPressure.Maximum = UnitConvert1.ReturnValue
            .DischargePressure.Minimum = UnitConvert2.ReturnValue
            .DischargePressure.Maximum = UnitConvert3.ReturnValue
            .Speed.Minimum = UnitConvert4.ReturnValue
            .Speed.Maximum = UnitConvert5.ReturnValue
            .Torque.Minimum = UnitConvert6.ReturnValue
            .Torque.Maximum = UnitConvert7.ReturnValue
            For i = 1 To 6
                uc = CType(Me.FindControlByName(gbRanges, ("UnitConvert" & CStr(6 + (2 * i)))), UnitConvert)
                .StageTemperatures(i).Minimum = uc.ReturnValue
                uc = CType(Me.FindControlByName(gbRanges, ("UnitConvert" & CStr(7 + (2 * i)))), UnitConvert)
                .StageTemperatures(i).Maximum = uc.ReturnValue
            Next i
            ' When nothing is selected in ComboBox1, SelectedIndex is -1 and that value is stored.
            .PointCountIndex = ComboBox1.SelectedIndex
            .AmbientTemperature.Minimum = UnitConvert20.ReturnValue
            .AmbientTemperature.Maximum = UnitConvert21.ReturnValue
            .MaxPressureDifference = UnitConvert22.ReturnValue
            ' The pressure units are taken from the maximum controls (1 and 3). The stage units
            ' are taken from each stage's minimum control (8, 10 … 18).
            .SuctionPressureUnit = UnitConvert1.DisplayUnit.ToCharArray()
            .DischargePressureUnit = UnitConvert3.DisplayUnit.ToCharArray()
            For i = 1 To 6
                uc = CType(Me.FindControlByName(gbRanges, ("UnitConvert" & CStr(6 + (2 * i)))), UnitConvert)
                unit = uc.DisplayUnit
                .StageTemperatureUnits(i).Data = unit.ToCharArray()
            Next i
            .AmbientTemperatureUnit = UnitConvert21.DisplayUnit.ToCharArray()
            .PressureDifferenceUnit = UnitConvert22.DisplayUnit.ToCharArray()
            ' Flow has only a unit saved here; no flow value is copied from UnitConvert23.
            .FlowUnit = UnitConvert23.DisplayUnit.ToCharArray()
        End With
    End Sub

End Class
