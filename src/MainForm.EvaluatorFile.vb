' Reads saved evaluator files into Helpers.Config and onto the form's unit controls and grid, and
' keeps the grid in step with that configuration. A legacy import picks a file, stores the shared
' title, folder and path, loads it, and then offers Save As. LoadEvaluatorFile checks the header
' with IsEvaluatorFile and then reads fields from a BinaryReader in one fixed order: viewer files
' per model, unit strings, minimum and maximum pairs, point count, per-model step options, and
' then optional trailing blocks that are read only while bytes remain. It then applies the
' atmospheric pressure and calls RefreshGrid, which copies the per-model options into the grid;
' PopulateLoadSteps fills each row's load step list. A hook on the grid's edit control limits
' typing to digits and one decimal separator in most columns.
Imports System.IO

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Grid row r belongs to model r + 1, because the Config arrays start at 1. Columns used here:
    ''' 1 step down flag, 2 lowest Ps, 3 ignore safe speed, 4 fixed step flag, 5 load step list, 6
    ''' viewer file; column 0 takes text from the file's trailing block.
    ''' </summary>
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' The stage temperature controls are found by name inside this group box, so they must be its
    ''' children and keep names of the form UnitConvertN.
    ''' </summary>
    Friend WithEvents gbRanges As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents mnuSaveFileAs As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Even-numbered controls show minimums and odd ones show maximums: 0/1 suction pressure, 2/3
    ''' discharge pressure, 4/5 speed, 6/7 torque, 8 to 19 the six stage temperatures, 20/21 ambient
    ''' temperature. Unit strings go to the odd controls, and UnitConvert22 shows the maximum
    ''' pressure difference.
    ''' </summary>
    Friend WithEvents UnitConvert0 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert1 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert22 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert21 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert20 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert7 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert6 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert5 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert4 As UnitConversion.UnitConvert
    Friend WithEvents UnitConvert3 As UnitConversion.UnitConvert

    ''' <summary>
    ''' Nothing changes if the dialog is cancelled. Otherwise the form is reset before the new path
    ''' is stored, so LoadLegacyFile and the recent-file calls all see the new Helpers._filePath.
    ''' </summary>
    Private Sub OnOpenLegacyFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenLegacy.Click
        Dim promptBox As New NORLETEC_Message_Box.NORLETECMsgBox

        Me.OpenFileDialog.Filter = "Legacy eRCM Evaluator file (*.eef)|*.eef"
        ' Clearing the name makes the dialog open with no file preselected.
        Me.OpenFileDialog.FileName = ""
        If Me.OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ResetForm()
            _fileTitle = System.IO.Path.GetFileNameWithoutExtension(Me.OpenFileDialog.FileName)
            ' _fileFolder gets the folder without its trailing backslash. For example,
            ' C:\data\run.eef gives C:\data, while _filePath keeps the full path.
            Dim separatorIndex As Integer = Me.OpenFileDialog.FileName.LastIndexOf(Path.DirectorySeparatorChar)
            Helpers._fileFolder = Strings.Left(Me.OpenFileDialog.FileName, separatorIndex)
            Helpers._filePath = Me.OpenFileDialog.FileName
            AddRecentPlace()
            LoadLegacyFile()
            AddRecentFile()

            ' Only Yes opens Save As. Any other answer leaves the imported data unsaved.
            If promptBox.Display(Helpers._resources.GetString("sLegacyImport"), MsgBoxStyle.YesNo, Helpers._resources.GetString("sMsgBoxTitle"), Helpers._resources.GetString("sYes"), Helpers._resources.GetString("sNo"), "", Nothing, Nothing) = MsgBoxResult.Yes Then
                ' PerformClick runs the Save As menu handler as if the user had clicked it.
                mnuSaveFileAs.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With directoryOnly the result keeps a trailing backslash, so C:\data\run.eef gives C:\data\;
    ''' otherwise it gives run.eef. LoadEvaluatorFile joins the two to move a viewer file next to
    ''' the evaluator file.
    ''' </summary>
    Private Function GetPathPart(ByVal fullName As String, Optional ByVal directoryOnly As Boolean = False) As String
        'Used to split the file and the path in a file name
        If directoryOnly = True Then
            Dim info As FileInfo = New FileInfo(fullName)
            Return info.DirectoryName & "\"
        Else : Return Path.GetFileName(fullName)
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the header text matches. Any exception, such as a missing file or an
    ''' empty one where the first ReadChar hits the end, shows a message and returns False. A short
    ''' file gives fewer than 25 characters, so the comparison simply fails.
    ''' </summary>
    Private Function IsEvaluatorFile(ByVal fileName As String) As Boolean
        'This function checks that the file to be opened is a valid eRCM eval file
        'It will also protect against someone trying to load some arbitrary binary file.

        Dim letter(24) As Char
        Try
            ' The first character (the length prefix) is skipped and the next 25 must match the
            ' header text that SaveFile writes, so any other file is rejected.
            Using reader As BinaryReader = New BinaryReader(File.OpenRead(fileName))
                reader.ReadChar()
                letter = reader.ReadChars(25)
                If String.Equals(New String(letter), "NORLETEC's eRCM Evaluator") Then
                    Return True
                End If
            End Using
        Catch ex As Exception
            MsgBox("An error has occured. Contact Contoso for help", MsgBoxStyle.OkOnly, "eRCM Evaluator")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Helpers._filePath must already be set. _isLoading stays True for the whole read and is
    ''' cleared on every exit: bad header, exception, or success.
    ''' </summary>
    Private Sub LoadEvaluatorFile()
        'Open a previously saved evaluator file
        'If it is a legacy file use OnOpenLegacyFileClick instead
        Dim promptBox As New NORLETEC_Message_Box.NORLETECMsgBox
        Dim value As String
        _isLoading = True
        Me.Text = "Contoso's eRCM Evaluator Software  File: " + ShortenPath(Helpers._filePath, 80)

        Try
            If IsEvaluatorFile(Helpers._filePath) = False Then
                promptBox.Display(Helpers._resources.GetString("sFileFindError"), MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"))
                _isLoading = False
                Exit Sub
            End If
            Using reader As BinaryReader = New BinaryReader(File.Open(Helpers._filePath, FileMode.Open, FileAccess.Read))
                With Helpers.Config
                    ' The first string is the header that IsEvaluatorFile has already checked, so
                    ' it is read and discarded.
                    value = reader.ReadString

                    ' A stored viewer path that no longer exists is replaced by the evaluator
                    ' file's folder plus the stored file name. For example, D:\old\m1.dat with
                    ' C:\data\run.eef open becomes C:\data\m1.dat. An empty path stays empty. Each
                    ' model's row list is then rebuilt from that file.
                    For index = 1 To ModelCount
                        value = reader.ReadString
                        value = Trim(value)
                        If value <> "" Then
                            If Dir(value) = "" Then
                                value = GetPathPart(Helpers._filePath, True) & GetPathPart(value, False)
                            End If
                        End If
                        .Models(index).ViewerFile = value.ToCharArray()
                        PopulateLoadSteps(index)
                    Next

                    value = reader.ReadString
                    .SuctionPressureUnit = value
                    Me.UnitConvert1.DisplayUnit = value
                    value = reader.ReadString
                    .DischargePressureUnit = value
                    Me.UnitConvert3.DisplayUnit = value

                    ' The six stage unit strings go to the odd controls 9 to 19 (7 + 2 * index).
                    ' Config keeps each unit untrimmed, while the control gets the trimmed text.
                    For index = 1 To 6
                        Dim unitControl As UnitConversion.UnitConvert = CType(FindControlByName(Me.gbRanges, "UnitConvert" & CStr(7 + 2 * index)), UnitConversion.UnitConvert)
                        value = reader.ReadString
                        .StageTemperatureUnits(index).Data = value.ToCharArray()
                        unitControl.DisplayUnit = Trim(value)
                    Next

                    value = reader.ReadString
                    .AmbientTemperatureUnit = value.ToCharArray()
                    UnitConvert21.DisplayUnit = value
                    value = reader.ReadString
                    .PressureDifferenceUnit = value.ToCharArray()
                    UnitConvert22.DisplayUnit = value
                    value = reader.ReadString
                    .FlowUnit = value.ToCharArray()
                    UnitConvert23.DisplayUnit = value

                    ' Each Single goes to text and back through ParseSingle, so a value that fails
                    ' to parse becomes 0. Pressures are shown with two decimals, speed as a whole
                    ' number and torque with one decimal.
                    value = reader.ReadSingle().ToString
                    .SuctionPressure.Minimum = ParseSingle(value)
                    UnitConvert0.ReturnValue = Format(.SuctionPressure.Minimum, "####0.00")
                    value = reader.ReadSingle().ToString
                    .SuctionPressure.Maximum = ParseSingle(value)
                    UnitConvert1.ReturnValue = Format(.SuctionPressure.Maximum, "####0.00")

                    value = reader.ReadSingle().ToString
                    .DischargePressure.Minimum = ParseSingle(value)
                    UnitConvert2.ReturnValue = Format(.DischargePressure.Minimum, "####0.00")
                    value = reader.ReadSingle().ToString
                    .DischargePressure.Maximum = ParseSingle(value)
                    UnitConvert3.ReturnValue = Format(.DischargePressure.Maximum, "####0.00")

                    value = reader.ReadSingle.ToString
                    .Speed.Minimum = ParseSingle(value)
                    UnitConvert4.ReturnValue = Format(.Speed.Minimum, "###0")
                    value = reader.ReadSingle.ToString
                    .Speed.Maximum = ParseSingle(value)
                    UnitConvert5.ReturnValue = Format(.Speed.Maximum, "###0")

                    value = reader.ReadSingle.ToString
                    .Torque.Minimum = ParseSingle(value)
                    UnitConvert6.ReturnValue = Format(.Torque.Minimum, "##0.0")
                    value = reader.ReadSingle.ToString
                    .Torque.Maximum = ParseSingle(value)
                    UnitConvert7.ReturnValue = Format(.Torque.Maximum, "##0.0")

                    ' Each stage gives a minimum and then a maximum: stage 1 goes to UnitConvert8
                    ' and UnitConvert9, stage 6 to UnitConvert18 and UnitConvert19.
                    For index = 1 To 6
                        Dim unitControl As UnitConversion.UnitConvert = CType(FindControlByName(Me.gbRanges, "UnitConvert" & CStr(6 + 2 * index)), UnitConversion.UnitConvert)
                        value = reader.ReadSingle.ToString
                        .StageTemperatures(index).Minimum = ParseSingle(value)
                        unitControl.ReturnValue = Format(.StageTemperatures(index).Minimum, "##0.0")
                        Dim highControl As UnitConversion.UnitConvert = CType(FindControlByName(Me.gbRanges, "UnitConvert" & CStr(7 + 2 * index)), UnitConversion.UnitConvert)
                        value = reader.ReadSingle.ToString
                        .StageTemperatures(index).Maximum = ParseSingle(value)
                        highControl.ReturnValue = Format(.StageTemperatures(index).Maximum, "##0.0")
                    Next


                    ' PointCountIndex is used directly as the combo box index. A stored value
                    ' outside its item range throws, and the catch below resets the form.
                    value = reader.ReadInt32.ToString
                    .PointCountIndex = CInt(ParseSingle(value))
                    ComboBox1.SelectedIndex = .PointCountIndex
                    value = reader.ReadSingle.ToString
                    .AmbientTemperature.Minimum = CSng(value)
                    UnitConvert20.ReturnValue = Format(.AmbientTemperature.Minimum, "##0.0")
                    value = reader.ReadSingle.ToString
                    .AmbientTemperature.Maximum = CSng(value)
                    UnitConvert21.ReturnValue = Format(.AmbientTemperature.Maximum, "##0.0")

                    For index = 1 To ModelCount
                        ' There are 50 records of four fields each, in this order: step down Ps,
                        ' fixed load step, ignore safe speed, lowest Ps.
                        value = reader.ReadBoolean.ToString
                        .StepDownSuction(index) = CBool(value)
                        value = reader.ReadInt32.ToString
                        .FixedLoadStep(index) = CInt(value)
                        value = reader.ReadBoolean.ToString
                        .IgnoreSafeSpeed(index) = CBool(value)
                        value = reader.ReadSingle.ToString
                        .LowestSuction(index) = CSng(value)
                    Next
                    value = reader.ReadSingle.ToString
                    .MaxPressureDifference = CSng(value)
                    ' RefreshGrid writes this value to the same control again after loading, with
                    ' a slightly different format.
                    UnitConvert22.ReturnValue = Format(.MaxPressureDifference, "##########0.0")

                    ' Files that end after the maximum pressure difference skip this block, and
                    ' AtmPressure then keeps whatever value Config already held. When present, the
                    ' block holds one string per grid row for column 0, followed by AtmPressure.
                    If reader.BaseStream.Position < reader.BaseStream.Length Then
                        For index = 0 To ModelCount - 1
                            value = reader.ReadString
                            Grid1(0, index).Value = value
                        Next
                        .AtmPressure = reader.ReadSingle

                    End If

                    ' The second optional block holds a flag byte, where any nonzero value sets
                    ' SpecialMode, and then secondary viewer paths, which are resolved the same
                    ' way as the primary ones.
                    If reader.BaseStream.Position < reader.BaseStream.Length Then
                        .SpecialMode = reader.ReadByte <> 0

                        For index = 1 To ModelCount
                            value = reader.ReadString
                            value = Trim(value)
                            If value <> "" Then
                                If Dir(value) = "" Then
                                    value = GetPathPart(Helpers._filePath, True) & GetPathPart(value, False)
                                End If
                            End If
                            .Models(index).SecondaryViewerFile = value.ToCharArray()
                        Next
                    End If


                End With
            End Using ' reader
            ' This runs after the reader is closed and uses AtmPressure, which is only read when the
            ' first trailing block is present.
            Helpers.ApplyAtmPressure(Me, Helpers.Config.AtmPressure)
        Catch ex As Exception
            ' Any read error, a truncated file included, resets the form and clears both flags,
            ' and the grid is not refreshed.
            MsgBox("An error has occurred. Contact Contoso for help", MsgBoxStyle.OkOnly, "eRCM Evaluator")
            ResetForm()
            _dataChanged = False
            _isLoading = False
            Exit Sub
        End Try


        ' RefreshGrid runs only after a full read, so the grid shows the loaded Config and not the
        ' values left by ResetForm.
        RefreshGrid()
        _dataChanged = False                           'File does not require to be updated
        _isLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the list in column 5 of row modelIndex - 1. When the viewer file exists, it is
    ''' loaded into the shared FirstKernel and its step names are added, so each call replaces the
    ''' kernel's current file. The cell ends on the placeholder, and RefreshGrid later selects any
    ''' fixed step.
    ''' </summary>
    Private Sub PopulateLoadSteps(ByVal modelIndex As Integer)
        'Adds the load step lists to the combobox
        Dim stepIndex As Integer


        With Helpers.Config.Models(modelIndex)
            ' Item 0 is a placeholder, so load step n sits at Items(n). RefreshGrid uses FixedLoadStep
            ' directly as that item index.
            Dim cell As DataGridViewComboBoxCell = Grid1(5, modelIndex - 1)
            cell.Items.Clear()
            cell.Items.Add("Load Steps")

            If IO.File.Exists(New String(.ViewerFile)) Then
                FirstKernel.eRCMViewerFilename = New String(.ViewerFile)
                For stepIndex = 1 To FirstKernel.NumberOfLoadSteps
                    cell.Items.Add(FirstKernel.LoadStepName(stepIndex))
                Next
            End If
            cell.Value = cell.Items(0)
        End With
    End Sub

    ''' <summary>
    ''' Any exception, such as a fixed step larger than the row's list, resets the form the same way
    ''' a failed load does.
    ''' </summary>
    Private Sub RefreshGrid()
        Try
            With Helpers.Config

                ' The loop covers rows 0 to U - 1, where U is the upper bound of Models, so it
                ' reaches models 1 to U.
                For index = 0 To Helpers.Config.Models.GetUpperBound(0) - 1 'Each item is a separate destination
                    If .StepDownSuction(index + 1) = True Then
                        Grid1(1, index).Value = True
                        Grid1(2, index).Style.BackColor = Color.White
                        Grid1(2, index).Value = Format(.LowestSuction(index + 1), "###0.0")
                        Grid1(2, index).ReadOnly = False
                    Else
                        Grid1(1, index).Value = False
                        ' A disabled row shows 0, but the stored lowest Ps is left unchanged.
                        Grid1(2, index).Value = 0
                        Grid1(2, index).Style.BackColor = Color.LightGray
                        Grid1(2, index).ReadOnly = True
                    End If

                    If .IgnoreSafeSpeed(index + 1) = True Then
                        Grid1(3, index).Value = True
                    Else
                        Grid1(3, index).Value = False
                    End If

                    ' A fixed step n selects Items(n). This works only when the viewer file gave
                    ' at least n step names; otherwise Items(n) throws.
                    If .FixedLoadStep(index + 1) > 0 Then
                        With CType(Grid1(5, index), DataGridViewComboBoxCell)
                            .Value = .Items(Helpers.Config.FixedLoadStep(index + 1))
                        End With
                        Grid1(5, index).Style.BackColor = Color.White
                        Grid1(5, index).ReadOnly = False
                        Grid1(4, index).Value = True

                    Else
                        With CType(Grid1(5, index), DataGridViewComboBoxCell)
                            .Value = .Items(0)
                        End With
                        Grid1(5, index).Style.BackColor = Color.LightGray
                        Grid1(5, index).ReadOnly = True
                        Grid1(4, index).Value = False
                        ' Zero and negative steps are both stored as -1, so a value of 0 read from
                        ' the file is rewritten as -1 here.
                        .FixedLoadStep(index + 1) = -1
                    End If
                    ' Column 6 shows the primary viewer path after the folder fix-up done during
                    ' load.
                    Grid1(6, index).Value = New String(Helpers.Config.Models(index + 1).ViewerFile)
                Next
                UnitConvert22.ReturnValue = Format(.MaxPressureDifference, "#########0.0")

            End With
        Catch ex As Exception
            MsgBox("An error has occurred. Contact Contoso for help", MsgBoxStyle.OkOnly, "eRCM Evaluator")
            ResetForm()
            _dataChanged = False
            _isLoading = False
        End Try
    End Sub



    ''' <summary>
    ''' Parsing follows the current culture, so "1,5" gives 1.5 under a comma-decimal culture, and
    ''' text that cannot be parsed gives 0.
    ''' </summary>
    Private Function ParseSingle(ByVal s As String) As Single
        'Convert s into a single variable with the correct thousands and decimal separator -- good for all languages!
        'If the string cannot be converted to a single, return zero

        Dim result As Single
        If Not Single.TryParse(s, result) Then
            result = 0
            Return result
        Else
            Return result
        End If

    End Function

    ''' <summary>
    ''' The grid may hand over the same TextBox for later edits, so removing the handler before
    ''' adding it keeps exactly one subscription.
    ''' </summary>
    Private Sub OnGridEditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid1.EditingControlShowing
        ' Remove the event handler for OnGridKeyPress
        'This ensures that the event handler was not duplicated on the Grid1 EditingControlShowing
        ' event.

        If TypeOf e.Control Is TextBox Then

            RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf OnGridKeyPress
            AddHandler CType(e.Control, TextBox).KeyPress, AddressOf OnGridKeyPress
        End If
    End Sub
    '------------------------------
    Private Sub OnGridKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'allow only numbers, decimal point, and the BackSpace key. Did not let CTRL V
        'or SHIFT INSERT work but maybe they would as soon as the datatype is validated.

        If e.KeyChar <> ChrW(Keys.Back) AndAlso e.KeyChar <> ChrW(Keys.Escape) AndAlso Not (Grid1.CurrentCell.ColumnIndex = 0 Or Grid1.CurrentCell.ColumnIndex = 6) Then
            ' Columns 0 and 6 accept any key, and Backspace and Escape always pass. Digits pass.
            ' The culture's decimal separator passes once per cell but never in column 5. Every
            ' other key, including a minus sign, is suppressed by setting KeyChar to Chr 0.
            Select Case e.KeyChar
                Case ChrW(48) To ChrW(57) 'Number keys
                ' CChar takes the first character of the culture's separator, for example "."
                ' under en-US or "," under de-DE.
                Case CChar(System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                    If Grid1.CurrentCell.ColumnIndex = 5 Then ' Load Step cell
                        e.KeyChar = ChrW(0)
                        Exit Sub
                    End If
                    If InStr(Grid1.EditingControl.Text, System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator) <> 0 Then
                        e.KeyChar = ChrW(0)
                        Exit Sub
                    End If
                Case Else
                    e.KeyChar = ChrW(0)
            End Select
        End If
    End Sub
    '-------------------

End Class
