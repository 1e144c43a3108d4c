' Handles the main form's close, the keyboard actions of the location grid, switching unit labels
' between US and metric, and the nine-entry recent-files menu kept under the current user's
' registry key. Alt+Up and Alt+Down swap a grid row with its neighbour. Each swap also swaps that
' row's settings in the Helpers.Config arrays, where grid row r maps to config index r + 1.
' LoadRecentFiles fills the menu from a multi-string registry value. AddRecentFile pushes the open
' path to the top and calls SaveRecentFiles, which writes the menu back and also runs on every
' close that isn't cancelled. Both unit switches end with CopyControlsToState.
Option Explicit On
Imports System.Resources
Imports UnitConversion
Imports AutomaticUpdater

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the program
    ''' </summary>
    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The close is cancelled only when data has changed and the user answers No. Every other path
    ''' saves both recent lists and closes the other open forms.
    ''' </summary>
    Private Overloads Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When the program closes to install an update or to restart, the save prompt is skipped:
        ' the other forms are closed, both recent lists are saved and the close goes ahead.
        If _skipSavePrompt Then
            ' Counting down from the last index matters because each Close removes a form from
            ' OpenForms, which would shift the forms still to be visited. The loop stops at 1, so
            ' the form at index 0 is never closed here.
            For LoopCount1 As Integer = Application.OpenForms.Count - 1 To 1 Step -1
                Application.OpenForms(LoopCount1).Close()
            Next
            Call SaveRecentFiles()
            SaveRecentPlaces()
            Exit Sub
        End If
        ' When nothing has changed, no prompt is shown and control goes straight to saving and
        ' closing.
        If _dataChanged Then

            Dim MsgBoxInstance As New NORLETEC_Message_Box.NORLETECMsgBox
            Dim Result As Integer = MsgBoxInstance.Display(Helpers._resources.GetString("sNotSavedWarning"), MsgBoxStyle.YesNo, Helpers._resources.GetString("sMsgBoxTitle"), _
                                                           Helpers._resources.GetString("sYes"), Helpers._resources.GetString("sNo"), "", _
                                                           Nothing, Nothing)
            ' No cancels the close and leaves everything open, with nothing saved. Any other
            ' result falls through to saving the lists and closing the other forms.
            If Result = MsgBoxResult.No Then
                ' Setting Cancel keeps this form open, and the early exit means neither the recent
                ' lists nor the other forms are touched.
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' On this path the recent lists are written before the other forms are closed. The
        ' skip-prompt path above closes the forms first.
        Call SaveRecentFiles()
        SaveRecentPlaces()
        For LoopCount1 As Integer = Application.OpenForms.Count - 1 To 1 Step -1
            Application.OpenForms(LoopCount1).Close()
        Next

    End Sub

    ''' <summary>
    ''' _gridHeight holds the grid's collapsed height. Restoring it and hiding the button together
    ''' returns the grid to its normal layout.
    ''' </summary>
    Private Sub OnCollapseGridClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCollapseGrid.Click
        'Resize edit location grid
        Grid1.Height = _gridHeight
        cmdCollapseGrid.Visible = False
    End Sub

    ''' <summary>
    ''' Any actions that need to occur on a keydown event
    ''' </summary>
    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid1.KeyDown
        ' Only Alt+Up, Alt+Down, Delete and Backspace change data. Any other key falls through to
        ' the shading loop at the end, as do Up and Down without Alt.
        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Up
                ' The top row has nothing above it, so Up exits at once and the shading loop is
                ' skipped as well.
                If Grid1.CurrentCell.RowIndex - 1 < 0 Then Exit Sub
                If e.Modifiers = System.Windows.Forms.Keys.Alt Then 'Shift up the selected row
                    ' The current row's cells are captured before they are overwritten with the
                    ' row above. Column 2 is parsed from its text so it can be written back as a
                    ' Single.
                    Dim currentName As String = CType(Grid1.CurrentRow.Cells(0).Value, String)
                    Dim currentStepDown As Boolean = CType(Grid1.CurrentRow.Cells(1).Value, Boolean)
                    Dim currentLowestSuction As Single = ParseSingle(CStr(Grid1.CurrentRow.Cells(2).Value))
                    Dim currentIgnoreSpeed As Boolean = CType(Grid1.CurrentRow.Cells(3).Value, Boolean)
                    Dim currentFixedStep As Boolean = CType(Grid1.CurrentRow.Cells(4).Value, Boolean)
                    Dim currentViewerFile As String = CType(Grid1.CurrentRow.Cells(6).Value, String)

                    ' These are the config entries of the current row, which sit one index above
                    ' the grid row. For grid row 2 they come from config index 3. The viewer file
                    ' character array is held as a String and turned back into Char() when
                    ' restored.
                    Dim savedStepDown As Boolean = Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedLowestSuction As Single = Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedIgnoreSpeed As Boolean = Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedLoadStep As Integer = Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedViewerFile As String = New String(Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 1).ViewerFile)

                    Dim currentCombo As DataGridViewComboBoxCell
                    Dim otherCombo As DataGridViewComboBoxCell
                    Dim spareCombo As DataGridViewComboBoxCell
                    ' Column 5 holds combo cells. Because each row's list may differ, both the
                    ' items and the selected value have to be swapped, not just the value.
                    currentCombo = CType(Grid1.Item(5, Grid1.CurrentRow.Index), DataGridViewComboBoxCell)
                    otherCombo = CType(Grid1.Item(5, Grid1.CurrentRow.Index - 1), DataGridViewComboBoxCell)
                    ' Each row's column-5 combo box has its own item list. The current row's list
                    ' and value are copied into a spare cell before currentCombo is rebuilt from the
                    ' row above.
                    spareCombo = New DataGridViewComboBoxCell
                    For i = 0 To currentCombo.Items.Count - 1
                        spareCombo.Items.Add(currentCombo.Items(i))
                    Next i
                    spareCombo.Value = currentCombo.Value

                    ' Step one of the swap: columns 0 to 4 and 6 of the current row take the
                    ' values of the row above.
                    Grid1.CurrentRow.Cells(0).Value = Grid1.Item(0, Grid1.CurrentCell.RowIndex - 1).Value
                    Grid1.CurrentRow.Cells(1).Value = Grid1.Item(1, Grid1.CurrentCell.RowIndex - 1).Value
                    Grid1.CurrentRow.Cells(2).Value = Grid1.Item(2, Grid1.CurrentCell.RowIndex - 1).Value
                    Grid1.CurrentRow.Cells(3).Value = Grid1.Item(3, Grid1.CurrentCell.RowIndex - 1).Value
                    Grid1.CurrentRow.Cells(4).Value = Grid1.Item(4, Grid1.CurrentCell.RowIndex - 1).Value
                    ' The list is refilled before Value is set, so the copied value is among the
                    ' cell's items when it is assigned.
                    currentCombo.Items.Clear()
                    For i = 0 To otherCombo.Items.Count - 1
                        currentCombo.Items.Add(otherCombo.Items(i))
                    Next i
                    currentCombo.Value = otherCombo.Value
                    Grid1.CurrentRow.Cells(6).Value = Grid1.Item(6, Grid1.CurrentCell.RowIndex - 1).Value

                    ' Step two: the current row's config entry takes the entry of the row above.
                    ' For grid row 2, index 3 receives index 2, and the lines further down then
                    ' put the saved old index 3 values into index 2.
                    Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex)
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex)
                    Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex)
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex)
                    Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 1).ViewerFile = Helpers.Config.Models(Grid1.CurrentCell.RowIndex).ViewerFile

                    ' Step three: the row above receives the values captured from the current row,
                    ' which completes the grid side of the swap.
                    Grid1.Item(0, Grid1.CurrentCell.RowIndex - 1).Value = currentName
                    Grid1.Item(1, Grid1.CurrentCell.RowIndex - 1).Value = currentStepDown
                    Grid1.Item(2, Grid1.CurrentCell.RowIndex - 1).Value = currentLowestSuction
                    Grid1.Item(3, Grid1.CurrentCell.RowIndex - 1).Value = currentIgnoreSpeed
                    Grid1.Item(4, Grid1.CurrentCell.RowIndex - 1).Value = currentFixedStep

                    ' The row above's combo is rebuilt from the spare copy of the current row's
                    ' items. Its own items were already copied downward, so clearing it loses
                    ' nothing.
                    otherCombo.Items.Clear()
                    For i = 0 To spareCombo.Items.Count - 1
                        otherCombo.Items.Add(spareCombo.Items(i))
                    Next i
                    otherCombo.Value = spareCombo.Value

                    Grid1.Item(6, Grid1.CurrentCell.RowIndex - 1).Value = currentViewerFile

                    ' Step four: the config entry that belongs to the row above now gets the saved
                    ' values of the moved row, so grid and config stay aligned.
                    Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex) = savedStepDown
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex) = savedLowestSuction
                    Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex) = savedIgnoreSpeed
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex) = savedLoadStep
                    Helpers.Config.Models(Grid1.CurrentCell.RowIndex).ViewerFile = CType(savedViewerFile, Char())

                End If

            Case System.Windows.Forms.Keys.Down
                ' Down exits on the last model row. With ModelCount = 4, rows run 0 to 3; on row
                ' 3, 3 + 1 = 4 is greater than 3, so nothing moves.
                If Grid1.CurrentCell.RowIndex + 1 > ModelCount - 1 Then Exit Sub
                If e.Modifiers = System.Windows.Forms.Keys.Alt Then 'Shift down the selected row
                    Dim currentName As String = CType(Grid1.CurrentRow.Cells(0).Value, String)
                    Dim currentStepDown As Boolean = CType(Grid1.CurrentRow.Cells(1).Value, Boolean)
                    Dim currentLowestSuction As Single = ParseSingle(CStr(Grid1.CurrentRow.Cells(2).Value))
                    Dim currentIgnoreSpeed As Boolean = CType(Grid1.CurrentRow.Cells(3).Value, Boolean)
                    Dim currentFixedStep As Boolean = CType(Grid1.CurrentRow.Cells(4).Value, Boolean)
                    Dim currentViewerFile As String = CType(Grid1.CurrentRow.Cells(6).Value, String)

                    ' These hold the current row's config entry at index r + 1, as in the Up case.
                    ' Here the neighbour's entry is at r + 2.
                    Dim savedStepDown As Boolean = Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedLowestSuction As Single = Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedIgnoreSpeed As Boolean = Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedLoadStep As Integer = Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1)
                    Dim savedViewerFile As String = New String(Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 1).ViewerFile)

                    Dim currentCombo As DataGridViewComboBoxCell
                    Dim otherCombo As DataGridViewComboBoxCell
                    Dim spareCombo As DataGridViewComboBoxCell
                    currentCombo = CType(Grid1.Item(5, Grid1.CurrentRow.Index), DataGridViewComboBoxCell)
                    otherCombo = CType(Grid1.Item(5, Grid1.CurrentRow.Index + 1), DataGridViewComboBoxCell)
                    spareCombo = New DataGridViewComboBoxCell
                    For i = 0 To currentCombo.Items.Count - 1
                        spareCombo.Items.Add(currentCombo.Items(i))
                    Next i
                    spareCombo.Value = currentCombo.Value

                    ' The same four-step swap as the Up case, mirrored with the row below.
                    Grid1.CurrentRow.Cells(0).Value = Grid1.Item(0, Grid1.CurrentCell.RowIndex + 1).Value
                    Grid1.CurrentRow.Cells(1).Value = Grid1.Item(1, Grid1.CurrentCell.RowIndex + 1).Value
                    Grid1.CurrentRow.Cells(2).Value = Grid1.Item(2, Grid1.CurrentCell.RowIndex + 1).Value
                    Grid1.CurrentRow.Cells(3).Value = Grid1.Item(3, Grid1.CurrentCell.RowIndex + 1).Value
                    Grid1.CurrentRow.Cells(4).Value = Grid1.Item(4, Grid1.CurrentCell.RowIndex + 1).Value
                    currentCombo.Items.Clear()
                    For i = 0 To otherCombo.Items.Count - 1
                        currentCombo.Items.Add(otherCombo.Items(i))
                    Next i
                    currentCombo.Value = otherCombo.Value
                    Grid1.CurrentRow.Cells(6).Value = Grid1.Item(6, Grid1.CurrentCell.RowIndex + 1).Value

                    ' For grid row 2, config index 3 receives index 4, and the lines below then
                    ' write the saved old index 3 values into index 4.
                    Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 2)
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 2)
                    Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 2)
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 1) = Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 2)
                    Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 1).ViewerFile = Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 2).ViewerFile

                    Grid1.Item(0, Grid1.CurrentCell.RowIndex + 1).Value = currentName
                    Grid1.Item(1, Grid1.CurrentCell.RowIndex + 1).Value = currentStepDown
                    Grid1.Item(2, Grid1.CurrentCell.RowIndex + 1).Value = currentLowestSuction
                    Grid1.Item(3, Grid1.CurrentCell.RowIndex + 1).Value = currentIgnoreSpeed
                    Grid1.Item(4, Grid1.CurrentCell.RowIndex + 1).Value = currentFixedStep
                    otherCombo.Items.Clear()
                    For i = 0 To spareCombo.Items.Count - 1
                        otherCombo.Items.Add(spareCombo.Items(i))
                    Next i
                    otherCombo.Value = spareCombo.Value
                    ' Column 6 of the row below gets the current row's viewer file, matching the
                    ' column 6 copy made in the other direction.
                    Grid1.Item(6, Grid1.CurrentCell.RowIndex + 1).Value = currentViewerFile

                    Helpers.Config.StepDownSuction(Grid1.CurrentCell.RowIndex + 2) = savedStepDown
                    Helpers.Config.LowestSuction(Grid1.CurrentCell.RowIndex + 2) = savedLowestSuction
                    Helpers.Config.IgnoreSafeSpeed(Grid1.CurrentCell.RowIndex + 2) = savedIgnoreSpeed
                    Helpers.Config.FixedLoadStep(Grid1.CurrentCell.RowIndex + 2) = savedLoadStep
                    Helpers.Config.Models(Grid1.CurrentCell.RowIndex + 2).ViewerFile = CType(savedViewerFile, Char())

                End If

            ' Delete and Backspace blank only columns 0, 2, 6 and any others beyond. On the check
            ' box columns 1, 3 and 4 and the combo column 5, the handler exits before the shading
            ' loop.
            Case System.Windows.Forms.Keys.Delete, System.Windows.Forms.Keys.Back
                Select Case Grid1.CurrentCell.ColumnIndex
                    Case 1, 3, 4, 5
                        Exit Sub
                    Case Else
                        Grid1.CurrentCell.Value = ""
                End Select
        End Select

        ' Shading is reapplied to every row after any key that didn't exit early. Column 2 is
        ' white only when column 1 holds True, and column 5 is white only when column 4 holds
        ' True. Any other value, such as an unchecked box, gives light gray.
        For i As Integer = 0 To (Grid1.RowCount - 1)
            If (Grid1.Item(1, i).Value = True) Then
                Grid1.Item(2, i).Style.BackColor = Color.White
            Else
                Grid1.Item(2, i).Style.BackColor = Color.LightGray
            End If

            If (Grid1.Item(4, i).Value = True) Then
                Grid1.Item(5, i).Style.BackColor = Color.White
            Else
                Grid1.Item(5, i).Style.BackColor = Color.LightGray
            End If
        Next

    End Sub

    ''' <summary>
    ''' Switches to US english units
    ''' </summary>
    Private Sub SetImperialUnits()
        'set unit designation
        UnitConvert0.DisplayUnit = "psiG"
        ' Controls 0 to 3 show gauge pressure, 8 to 21 temperature, 22 absolute pressure and 23 a
        ' flow rate. Controls 4 to 7 are not set by either unit method.
        UnitConvert1.DisplayUnit = "psiG"
        UnitConvert2.DisplayUnit = "psiG"
        UnitConvert3.DisplayUnit = "psiG"
        UnitConvert8.DisplayUnit = "° F"
        UnitConvert9.DisplayUnit = "° F"
        UnitConvert10.DisplayUnit = "° F"
        UnitConvert11.DisplayUnit = "° F"
        UnitConvert12.DisplayUnit = "° F"
        UnitConvert13.DisplayUnit = "° F"
        UnitConvert14.DisplayUnit = "° F"
        UnitConvert15.DisplayUnit = "° F"
        UnitConvert16.DisplayUnit = "° F"
        UnitConvert17.DisplayUnit = "° F"
        UnitConvert18.DisplayUnit = "° F"
        UnitConvert19.DisplayUnit = "° F"
        UnitConvert20.DisplayUnit = "° F"
        UnitConvert21.DisplayUnit = "° F"
        ' Control 22 uses absolute pressure, unlike the gauge pressure of controls 0 to 3.
        UnitConvert22.DisplayUnit = "psia"
        UnitConvert23.DisplayUnit = "MMscfd"


        ' CopyControlsToState is called once, after all twenty labels have been set.
        Call CopyControlsToState()
    End Sub

    ''' <summary>
    ''' Switches to metric units
    ''' </summary>
    Private Sub SetMetricUnits()
        'set unit designation
        UnitConvert0.DisplayUnit = "barg"
        ' SetMetricUnits sets the same twenty controls in the same order as SetImperialUnits. A
        ' control added to one method needs its matching line in the other.
        UnitConvert1.DisplayUnit = "barg"
        UnitConvert2.DisplayUnit = "barg"
        UnitConvert3.DisplayUnit = "barg"
        UnitConvert8.DisplayUnit = "° C"
        UnitConvert9.DisplayUnit = "° C"
        UnitConvert10.DisplayUnit = "° C"
        UnitConvert11.DisplayUnit = "° C"
        UnitConvert12.DisplayUnit = "° C"
        UnitConvert13.DisplayUnit = "° C"
        UnitConvert14.DisplayUnit = "° C"
        UnitConvert15.DisplayUnit = "° C"
        UnitConvert16.DisplayUnit = "° C"
        UnitConvert17.DisplayUnit = "° C"
        UnitConvert18.DisplayUnit = "° C"
        UnitConvert19.DisplayUnit = "° C"
        UnitConvert20.DisplayUnit = "° C"
        UnitConvert21.DisplayUnit = "° C"
        UnitConvert22.DisplayUnit = "bar"
        UnitConvert23.DisplayUnit = "MMscmd"

        ' As in SetImperialUnits, this call comes after every label is set.
        Call CopyControlsToState()
    End Sub

    ''' <summary>
    ''' Gets the recent files from the registry and sets them to
    ''' the recent file list
    ''' </summary>
    Private Sub LoadRecentFiles()
        'get the most recently used files from the registry
        Dim regKey As Microsoft.Win32.RegistryKey
        ' The nine slots, 0 to 8, match the nine recent-file menu items that SaveRecentFiles
        ' writes.
        Dim strRegistryString(8) As String
        Dim intCount As Integer
        ' The key is opened read-only because this method only reads the list.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", False)

        ' When the value is absent, the menu items keep their current state and only the key is
        ' closed.
        If regKey.GetValue("Recent Files") Is Nothing = False Then
            ' The multi-string value written by SaveRecentFiles comes back as a String array,
            ' which replaces the empty array declared above.
            strRegistryString = CType(regKey.GetValue("Recent Files"), String())

            For i As Integer = 0 To 8
                Dim strCurrentString As String = strRegistryString(i)
                Trim(strCurrentString)
                ' Empty entries are skipped, and intCount counts only non-empty ones, so the list
                ' packs upward. A stored list of "a", "", "b" fills mnuRecent1 with a and
                ' mnuRecent2 with b.
                If Not strCurrentString = "" Then
                    intCount += 1
                    Select Case intCount
                        Case 1
                            'most recent
                            mnuRecent1.Visible = True
                            mnuRecent1.Text = strCurrentString
                        Case 2
                            mnuRecent2.Visible = True
                            mnuRecent2.Text = strCurrentString
                        Case 3
                            mnuRecent3.Visible = True
                            mnuRecent3.Text = strCurrentString
                        Case 4
                            mnuRecent4.Visible = True
                            mnuRecent4.Text = strCurrentString
                        Case 5
                            mnuRecent5.Visible = True
                            mnuRecent5.Text = strCurrentString
                        Case 6
                            mnuRecent6.Visible = True
                            mnuRecent6.Text = strCurrentString
                        Case 7
                            mnuRecent7.Visible = True
                            mnuRecent7.Text = strCurrentString
                        Case 8
                            mnuRecent8.Visible = True
                            mnuRecent8.Text = strCurrentString
                        Case 9
                            'oldest
                            mnuRecent9.Visible = True
                            mnuRecent9.Text = strCurrentString
                    End Select
                End If
            Next
        End If
        ' The key is closed whether or not the value was found.
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Puts the recent files into the registry
    ''' </summary>
    Private Sub SaveRecentFiles()
        ' The first nine drop-down items of mnuRecentFiles are read in order, so they are expected
        ' to be mnuRecent1 to mnuRecent9. Blank items are stored as empty strings, which
        ' LoadRecentFiles then skips.
        Dim strRegistryString(8) As String
        For i As Integer = 0 To 8
            strRegistryString(i) = mnuRecentFiles.DropDownItems(i).Text
        Next

        Dim regKey As Microsoft.Win32.RegistryKey
        ' The key is opened writable here, unlike the read-only open in LoadRecentFiles.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True)
        ' MultiString keeps the array form, which is what the String() cast in LoadRecentFiles
        ' expects when reading it back.
        regKey.SetValue("Recent Files", strRegistryString, Microsoft.Win32.RegistryValueKind.MultiString)
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Updates the recent menu items with current file information.
    ''' Also updates the registry information
    ''' </summary>
    Private Sub AddRecentFile()
        ' When the path is already anywhere in the list, nothing moves and nothing is saved.
        ' Reopening the fifth entry leaves it in fifth place.
        If Helpers._filePath = mnuRecent1.Text Then Exit Sub
        If Helpers._filePath = mnuRecent2.Text Then Exit Sub
        If Helpers._filePath = mnuRecent3.Text Then Exit Sub
        If Helpers._filePath = mnuRecent4.Text Then Exit Sub
        If Helpers._filePath = mnuRecent5.Text Then Exit Sub
        If Helpers._filePath = mnuRecent6.Text Then Exit Sub
        If Helpers._filePath = mnuRecent7.Text Then Exit Sub
        If Helpers._filePath = mnuRecent8.Text Then Exit Sub
        If Helpers._filePath = mnuRecent9.Text Then Exit Sub

        'Shift all of the recent files down one
        mnuRecent9.Text = mnuRecent8.Text
        ' The shift copies from the bottom up, so each item's text is read before it is
        ' overwritten. The old ninth entry is dropped.
        mnuRecent8.Text = mnuRecent7.Text
        mnuRecent7.Text = mnuRecent6.Text
        mnuRecent6.Text = mnuRecent5.Text
        mnuRecent5.Text = mnuRecent4.Text
        mnuRecent4.Text = mnuRecent3.Text
        mnuRecent3.Text = mnuRecent2.Text
        mnuRecent2.Text = mnuRecent1.Text

        ' The new path always takes the top slot. After the shift, visibility is recomputed from
        ' each item's text length.
        mnuRecent1.Text = Helpers._filePath
        For i As Integer = 0 To 8
            ' An item is shown only when it has text. After the first add to an empty list, only
            ' the first item is visible.
            If Len(mnuRecentFiles.DropDownItems(i).Text) >= 1 Then
                mnuRecentFiles.DropDownItems(i).Visible = True
            Else
                mnuRecentFiles.DropDownItems(i).Visible = False
            End If
        Next

        'update the registry information
        Call SaveRecentFiles()
    End Sub


End Class
