' Handles the main form's grid edits, file menu commands and the range-setting command. Each grid
' edit writes straight into the per-model arrays of Helpers.Config, where grid row r maps to model
' r + 1, and marks the data as changed. The save and open handlers commit any pending grid edit
' first, record the chosen path and its folder in Helpers, update the recent lists, and then
' either pass a stream to SaveFile or call LoadEvaluatorFile. ComputeRanges loads each model's
' viewer file into FirstKernel in turn and narrows a table of min/max pairs to the span all loaded
' models share. It checks that table with AreRangesValid and writes it to the ranges group box
' only while _isSettingRanges is set.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden, along with Label14, at the end of every grid edit that reaches the end of
    ''' HandleGridCellEdit; the early exits leave both as they are.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label14 As System.Windows.Forms.Label



    ''' <summary>
    ''' Runs once a grid cell leaves edit mode and copies the new value into Helpers.Config for
    ''' model row + 1, choosing the target by column. Columns 0 and 6 are not handled, so edits
    ''' there change nothing in Config and only mark the data as changed.
    ''' </summary>
    Private Sub HandleGridCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellEndEdit
        'Make sure all values entered and not null set to TRUE for cbo controls
        Dim Value As String
        Dim cbo1 As DataGridViewComboBoxCell
        Dim x As Integer


        Select Case e.ColumnIndex
            Case 1   'Step Ps down
                ' The checkbox state is stored as is. The lock on the lowest-Ps cell below keeps
                ' column 2 from being edited while stepping down is off.
                Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 1) = CBool(Grid1.CurrentCell.Value)
                ' An unchecked model stores a lowest Ps of 0 and its lowest-Ps cell is locked until
                ' it is checked again.
                If Grid1.CurrentCell.Value = False Then
                    'Lock the lowest Ps and set it to zero
                    Grid1(2, Grid1.CurrentCell.RowIndex).ReadOnly = True
                    Grid1(2, Grid1.CurrentCell.RowIndex).Style.BackColor = Color.LightGray
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = 0
                Else
                    Grid1(2, Grid1.CurrentCell.RowIndex).ReadOnly = False
                    Grid1(2, Grid1.CurrentCell.RowIndex).Style.BackColor = Color.White
                    ' Checking the box again restores the lowest Ps from the text still shown in
                    ' column 2, because unchecking only changed the stored value, not the cell.
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = ParseSingle(CStr(Grid1(2, e.RowIndex).Value))
                End If
                Grid1.EndEdit()
            Case 2  'Lowest Ps
                Value = Grid1(e.ColumnIndex, e.RowIndex).Value
                ' An erased cell stores 0 and returns at once, so the progress bar and label are
                ' not hidden on this path.
                If Value = "" Or Value = Nothing Then
                    'Insert a zero if user tries to erase value
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = 0
                    _dataChanged = True
                    Exit Sub
                Else
                    ' Out-of-range entries are written back into the cell before storing. For
                    ' example, 6000 becomes 5000 and -3 becomes 0, and the clamped cell value is
                    ' what reaches Config.
                    If ParseSingle(Grid1(e.ColumnIndex, e.RowIndex).Value) > 5000 Then    'Limit of 5000 psi
                        'EDITED:  03/28/13 This should no longer be needed...data cannot be entered if the value is greater than this
                        Grid1(e.ColumnIndex, e.RowIndex).Value = 5000    'Limit of 5000 psi
                        Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = CSng(Grid1.CurrentCell.Value)
                    ElseIf ParseSingle(Grid1(e.ColumnIndex, e.RowIndex).Value) < 0 Then
                        Grid1(e.ColumnIndex, e.RowIndex).Value = 0
                        Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = CSng(Grid1.CurrentCell.Value)
                    Else
                        Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = ParseSingle(Grid1.CurrentCell.Value)
                    End If
                End If
            Case 3  'Ignore safe speed
                Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 1) = CBool(Grid1.CurrentCell.Value)
                Grid1.EndEdit()
            Case 4  'Fixed load step
                ' Without a fixed load step the step is stored as -1 and its cell is locked.
                If Grid1.CurrentCell.Value = False Then
                    'Lock the load step and set it to -1
                    Grid1(5, Grid1.CurrentCell.RowIndex).ReadOnly = True
                    Grid1(5, Grid1.CurrentCell.RowIndex).Style.BackColor = Color.LightGray
                    ' A value of -1 means no fixed load step. Case 5 also stores -1 when the first
                    ' item is chosen.
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1) = -1
                    Grid1.EndEdit()
                Else
                    'Set the load step to the chosen value
                    Grid1(5, Grid1.CurrentCell.RowIndex).ReadOnly = False
                    Grid1(5, Grid1.CurrentCell.RowIndex).Style.BackColor = Color.White
                    ' The load step is stored as the position of the selected item in the combo
                    ' list, not as its text. If the cell value matches no item, the stored step is
                    ' left unchanged.
                    cbo1 = Grid1(5, e.RowIndex)
                    For x = 0 To cbo1.Items.Count - 1
                        If cbo1.Value = cbo1.Items(x) Then
                            Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1) = x
                            Exit For
                        End If
                    Next
                End If
            Case 5  'Load step
                Value = ""
                cbo1 = Grid1(5, e.RowIndex)
                ' If nothing matches, x ends at Items.Count and Value stays empty, which leads to
                ' -1 below.
                For x = 0 To cbo1.Items.Count - 1
                    If cbo1.Value = cbo1.Items(x) Then
                        Value = x
                        Exit For
                    End If
                Next
                ' Index 0, the first list item, also counts as no fixed step. Selecting the third
                ' item, for example, stores 2.
                If Value = "" Or x = 0 Then
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1) = -1
                    _dataChanged = True
                    Exit Sub
                Else
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1) = x
                End If
            Case 7  'Viewer file
                Value = Grid1.CurrentCell.Value
                If Value = Nothing Then
                    Value = ""
                End If
                ' An empty cell is stored as an empty character array rather than Nothing.
                Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 1).ViewerFile = Value.ToCharArray

        End Select
        _dataChanged = True
        ProgressBar1.Visible = False
        Label14.Visible = False

    End Sub

    ''' <summary>
    ''' Always shows the dialog, offering _fileTitle as the starting name, and clears that title
    ''' whether or not the user saves.
    ''' </summary>
    Private Sub SaveAsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveFileAs.Click

        'Bring up a Save Dialog
        '********************************************************
        SaveFileDialog.Filter = "eRCM Evaluator File 2 (*.eef2)|*.eef2"
        If _fileTitle <> "" Then
            SaveFileDialog.FileName = _fileTitle
        Else
            SaveFileDialog.FileName = ""
        End If
        _fileTitle = ""

        ' Commits any cell still being edited, so its CellEndEdit handler updates Config before
        ' the data is written.
        Grid1.EndEdit()
        Me.Focus()

        Dim NextPosition As Integer
        If SaveFileDialog.ShowDialog = DialogResult.OK Then
            ' The folder is the path up to the last separator, without the separator:
            ' "C:\data\a.eef2" gives "C:\data".
            NextPosition = SaveFileDialog.FileName.LastIndexOf(Path.DirectorySeparatorChar)
            Helpers._fileFolder = Strings.Left(SaveFileDialog.FileName, NextPosition)
            Helpers._filePath = SaveFileDialog.FileName
            AddRecentPlace()
            AddRecentFile()

            ' The stream comes from the dialog's OpenFile, so SaveFile writes to the file the user
            ' chose.
            SaveFile(SaveFileDialog.OpenFile())

        End If


    End Sub

    ''' <summary>
    ''' Saves to the current path without asking. A dialog is shown only when no path is set or the
    ''' path is a 1.x .eef file.
    ''' </summary>
    Private Sub SaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveFile.Click

        Grid1.EndEdit()
        Me.Focus()

        'Check to see if the file is from 1.x version of software.  If so, prompt the user for a file name

        If IO.Path.GetExtension(Helpers._filePath) = ".eef" Then
            ' Clearing the path sends an old .eef file through the dialog below, so it is saved
            ' under a new .eef2 name.
            Helpers._filePath = ""
        End If
        If Trim(Helpers._filePath) = "" Then
            SaveFileDialog.Filter = "eRCM Evaluator File 2 (*.eef2)|*.eef2"
            SaveFileDialog.FileName = ""
            If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                Dim nextposition As Integer = SaveFileDialog.FileName.LastIndexOf(Path.DirectorySeparatorChar)
                Helpers._fileFolder = Strings.Left(SaveFileDialog.FileName, nextposition)
                Helpers._filePath = SaveFileDialog.FileName
                AddRecentPlace()
                AddRecentFile()
                Dim myStream As Stream
                Try
                    ' If the file cannot be opened, the user gets a message and SaveFile is never
                    ' called.
                    myStream = SaveFileDialog.OpenFile()
                Catch ex As Exception
                    Dim errorBox As New NORLETEC_Message_Box.NORLETECMsgBox
                    errorBox.Display("Failed to save file: " & ex.Message, MsgBoxStyle.OkOnly, "eRCM Evaluator", "", "Ok", "", Nothing, Nothing)
                    Exit Sub
                End Try
                SaveFile(myStream)
            End If
        Else
            Dim myStream As Stream
            Try
                ' An existing path is opened directly, creating the file if it is gone.
                myStream = File.Open(Helpers._filePath, IO.FileMode.OpenOrCreate)
            Catch ex As Exception
                Dim errorBox As New NORLETEC_Message_Box.NORLETECMsgBox
                errorBox.Display("Failed to save file: " & ex.Message, MsgBoxStyle.OkOnly, "eRCM Evaluator", "", "Ok", "", Nothing, Nothing)
                Exit Sub
            End Try
            SaveFile(myStream)
        End If

    End Sub

    ''' <summary>
    ''' Loading starts only after the user confirms a file. Cancelling leaves the form and the paths
    ''' untouched.
    ''' </summary>
    Private Sub OpenClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenFile.Click

        Grid1.EndEdit()

        'Bring up a Open Dialog
        '********************************************************

        OpenFileDialog.Filter = "eRCM Evaluator File 2 (*.eef2)|*.eef2"
        OpenFileDialog.FileName = ""

        If OpenFileDialog.ShowDialog = DialogResult.OK Then
            ' The form is reset before the paths are set and the file is loaded, so nothing from
            ' the previous file carries over into the new one.
            ResetForm()
            Helpers._filePath = OpenFileDialog.FileName
            Dim NextPosition As Integer = OpenFileDialog.FileName.LastIndexOf(Path.DirectorySeparatorChar)
            Helpers._fileFolder = Strings.Left(OpenFileDialog.FileName, NextPosition)
            LoadEvaluatorFile()
            AddRecentFile()
            AddRecentPlace()
        End If


    End Sub

    Private Sub OpenManualClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContents.Click

        Try
            ' Opens the manual with the program registered for PDF files. Any failure, such as a
            ' missing file or no viewer, shows the same message.
            Process.Start(My.Application.Info.DirectoryPath & "\eRCM Evaluator Manual.pdf")
        Catch ex As Exception
            Dim s As String = "Unable to open the software manual. Verify that you have Adobe Reader installed and that the manual is located in the installation directory of this program."
            Dim errorBox As New NORLETEC_Message_Box.NORLETECMsgBox
            errorBox.Display(s, MsgBoxStyle.OkOnly, "eRCM Evaluator", "", Helpers._resources.GetString("sOk"), "", Nothing, Nothing)
        End Try
    End Sub


    Private Sub SetRangesClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetRanges.Click
        ' The flag tells ComputeRanges to write the results into the ranges group box. It is
        ' cleared again once the call returns.
        _isSettingRanges = True
        ComputeRanges()
        _isSettingRanges = False
    End Sub


#Region "Helper Functions"

    ''' <summary>
    ''' Each row holds a min/max pair, and a row is invalid when min &gt; max; equal values pass.
    ''' Rows 0 to 3 are always checked. Stage rows 4 to 9 are checked only up to the stage count of
    ''' the file loaded last into FirstKernel.
    ''' </summary>
    Private Function AreRangesValid(ByVal Ranges(,) As Single) As Boolean
        Dim i As Integer

        If Ranges(0, 0) > Ranges(0, 1) Then Return False
        If Ranges(1, 0) > Ranges(1, 1) Then Return False
        If Ranges(2, 0) > Ranges(2, 1) Then Return False
        If Ranges(3, 0) > Ranges(3, 1) Then Return False
        For i = 4 To 9
            If i - 3 <= FirstKernel.NumberOfStages Then
                If Ranges(i, 0) > Ranges(i, 1) Then Return False
            End If
        Next i

        Return True

    End Function


    Private Function ComputeRanges() As Boolean

        ' There are 50 rows, but only rows 0 to 9 are filled, read or shown.
        Dim Ranges(49, 1) As Single
        Dim Index As Long
        Dim Stage As Long

        'Get the ranges used in the last evaluation

        LoadPrimaryViewerFile(1, False)
        ' Rows 0 to 3 take RangeInfo(1, 1..8) in pairs: columns 1 and 2 go to row 0, columns 3 and
        ' 4 to row 1, and so on.
        Ranges(0, 0) = FirstKernel.RangeInfo(1, 1)
        Ranges(0, 1) = FirstKernel.RangeInfo(1, 2)
        Ranges(1, 0) = FirstKernel.RangeInfo(1, 3)
        Ranges(1, 1) = FirstKernel.RangeInfo(1, 4)
        Ranges(2, 0) = FirstKernel.RangeInfo(1, 5)
        Ranges(2, 1) = FirstKernel.RangeInfo(1, 6)
        Ranges(3, 0) = FirstKernel.RangeInfo(1, 7)
        Ranges(3, 1) = FirstKernel.RangeInfo(1, 8)
        ' The row 3 minimum is replaced by 0.95 no matter what the file holds. Later models can
        ' only raise it.
        Ranges(3, 0) = 0.95 'Safety

        ' The stage rows start from unit 1's stages and are wide open past them. Each loaded unit's
        ' stage limits can only narrow them.
        For Stage = 4 To 9
            ' Row 4 maps to kernel stage 1, columns 11 and 12, and row 9 maps to stage 6. With
            ' three stages, rows 7 to 9 get -999999 and 999999.
            Ranges(Stage, 0) = If(Stage - 3 <= FirstKernel.NumberOfStages, FirstKernel.RangeInfo(Stage - 3, 11), -999999)
            Ranges(Stage, 1) = If(Stage - 3 <= FirstKernel.NumberOfStages, FirstKernel.RangeInfo(Stage - 3, 12), 999999)
        Next Stage
        ' Each model that loads narrows the span: mins are raised and maxes are lowered. For
        ' example, [100, 500] and [150, 400] give [150, 400]. Models whose file fails to load are
        ' skipped, and with one model the loop does not run.
        For Index = 2 To ModelCount
            If LoadPrimaryViewerFile(Index, False) Then
                If Ranges(0, 0) < FirstKernel.RangeInfo(1, 1) Then
                    Ranges(0, 0) = FirstKernel.RangeInfo(1, 1)
                End If
                If Ranges(0, 1) > FirstKernel.RangeInfo(1, 2) Then
                    Ranges(0, 1) = FirstKernel.RangeInfo(1, 2)
                End If
                If Ranges(1, 0) < FirstKernel.RangeInfo(1, 3) Then
                    Ranges(1, 0) = FirstKernel.RangeInfo(1, 3)
                End If
                If Ranges(1, 1) > FirstKernel.RangeInfo(1, 4) Then
                    Ranges(1, 1) = FirstKernel.RangeInfo(1, 4)
                End If
                If Ranges(2, 0) < FirstKernel.RangeInfo(1, 5) Then
                    Ranges(2, 0) = FirstKernel.RangeInfo(1, 5)
                End If
                If Ranges(2, 1) > FirstKernel.RangeInfo(1, 6) Then
                    Ranges(2, 1) = FirstKernel.RangeInfo(1, 6)
                End If
                If Ranges(3, 0) < FirstKernel.RangeInfo(1, 7) Then
                    Ranges(3, 0) = FirstKernel.RangeInfo(1, 7)
                End If
                If Ranges(3, 1) > FirstKernel.RangeInfo(1, 8) Then
                    Ranges(3, 1) = FirstKernel.RangeInfo(1, 8)
                End If
                For Stage = 4 To 9
                    If Stage - 3 <= FirstKernel.NumberOfStages Then
                        If Ranges(Stage, 0) < FirstKernel.RangeInfo(Stage - 3, 11) Then    'Edited 09/09/10
                            Ranges(Stage, 0) = FirstKernel.RangeInfo(Stage - 3, 11)    'Edited 09/09/10
                        End If
                        If Ranges(Stage, 1) > FirstKernel.RangeInfo(Stage - 3, 12) Then    'Edited 09/09/10
                            Ranges(Stage, 1) = FirstKernel.RangeInfo(Stage - 3, 12)    'Edited 09/09/10
                        End If
                    End If

                Next Stage
            End If
        Next Index

        ' On failure, only the report text changes. The group box and CopyControlsToState are both
        ' skipped.
        If Not AreRangesValid(Ranges) Then
            txtReport.Text = txtReport.Text & vbCrLf & Helpers._resources.GetString("sInvalidRanges")
            Return False
        Else
            ' Row 3 is scaled by 100 for display, so 0.95 becomes 95.
            Ranges(3, 0) = Ranges(3, 0) * 100
            Ranges(3, 1) = Ranges(3, 1) * 100
            ' The group box is only written when the ranges are set from the models. Other callers get the
            ' ranges without touching the display.
            If _isSettingRanges Then
                'set the ranges group box
                For Index = 0 To 18 Step 2
                    ' Each row fills two controls: UnitConvert(2 × row) gets the minimum and
                    ' UnitConvert(2 × row + 1) the maximum. For example, Index 6 gives row 3 in
                    ' UnitConvert6 and UnitConvert7.
                    Stage = Index \ 2
                    CType(FindControlByName(gbRanges, "UnitConvert" & Index), UnitConversion.UnitConvert).ReturnValue = Format(Ranges(Stage, 0))
                    CType(FindControlByName(gbRanges, "UnitConvert" & Index + 1), UnitConversion.UnitConvert).ReturnValue = Format(Ranges(Stage, 1))
                Next Index
            End If

        End If
        ' Runs on every valid result, even when the group box was not written.
        CopyControlsToState()
        Return True

    End Function

#End Region


End Class
