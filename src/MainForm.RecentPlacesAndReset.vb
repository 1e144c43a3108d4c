' Handles the recent-file and recent-folder menus, the update and language-restart confirmations,
' and form reset for the main window. Opening a project goes through ResetForm before a loader
' runs, and ResetForm leaves _dataChanged False, which ConfirmDiscardAndReset and the restart path
' also use. Recent folders live in the texts of nine menu items. They are saved to and restored
' from one multi-string value under the program's key in HKEY_CURRENT_USER. The UnitsChanged
' handlers copy one control's display unit to its linked controls. Static flags stop those
' handlers from running again while they are still copying.
Imports System.IO
Imports System.Xml.XPath
Imports System.Math
Imports System.Text
Imports UnitConversion
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shared by the nine recent-file items, each of which holds a full path as its text. A path
    ''' that no longer exists shows the localized not-found message and opens nothing.
    ''' </summary>
    Private Sub OpenRecentFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecent1.Click, mnuRecent2.Click, mnuRecent3.Click, mnuRecent4.Click, mnuRecent5.Click, mnuRecent6.Click, mnuRecent7.Click, mnuRecent8.Click, mnuRecent9.Click
        Dim mnuItem As ToolStripMenuItem = sender
        If File.Exists(mnuItem.Text) = False Then
            With New NORLETEC_Message_Box.NORLETECMsgBox
                .Display(_resources.GetString("sFileFindError"), MsgBoxStyle.OkOnly, _resources.GetString("sMsgBoxTitle"), "", _resources.GetString("sOk"), "", Nothing, Nothing)
            End With
        Else
            OpenProjectFile(mnuItem.Text)
        End If
    End Sub

    ''' <summary>
    ''' Returns without any change when the file is missing. ResetForm clears _filePath to an empty
    ''' string, so the path must be assigned after the reset; assigning it before would lose it.
    ''' </summary>
    Private Sub OpenProjectFile(ByVal fullpath As String)
        If File.Exists(fullpath) = False Then Exit Sub
        Call ResetForm()

        _filePath = fullpath
        ' The extension test is exact and case-sensitive. For example, "job.eef2" gives ".eef2"
        ' and runs only LoadEvaluatorFile, while "JOB.EEF" matches neither branch and leaves a
        ' reset form with _filePath set.
        Dim fExt As String = System.IO.Path.GetExtension(fullpath)
        If fExt = ".eef" Then
            LoadLegacyFile()
        End If

        If fExt = ".eef2" Then
            LoadEvaluatorFile()
        End If
    End Sub


    ''' <summary>
    ''' Keeps the nine recent folders newest first. If _fileFolder is already in any slot, the
    ''' method returns, so that entry is not moved up and nothing is saved. An empty _fileFolder is
    ''' also dropped while any slot is still blank. Otherwise each text moves down one slot and slot
    ''' 9's old text is lost. For example, with slots A, B, and the rest blank, adding C gives C, A,
    ''' B.
    ''' </summary>
    Private Sub AddRecentPlace()
        If mnuPlaces1.Text = _fileFolder Then Exit Sub
        If mnuPlaces2.Text = _fileFolder Then Exit Sub
        If mnuPlaces3.Text = _fileFolder Then Exit Sub
        If mnuPlaces4.Text = _fileFolder Then Exit Sub
        If mnuPlaces5.Text = _fileFolder Then Exit Sub
        If mnuPlaces6.Text = _fileFolder Then Exit Sub
        If mnuPlaces7.Text = _fileFolder Then Exit Sub
        If mnuPlaces8.Text = _fileFolder Then Exit Sub
        If mnuPlaces9.Text = _fileFolder Then Exit Sub
        mnuPlaces9.Text = mnuPlaces8.Text
        mnuPlaces8.Text = mnuPlaces7.Text
        mnuPlaces7.Text = mnuPlaces6.Text
        mnuPlaces6.Text = mnuPlaces5.Text
        mnuPlaces5.Text = mnuPlaces4.Text
        mnuPlaces4.Text = mnuPlaces3.Text
        mnuPlaces3.Text = mnuPlaces2.Text
        mnuPlaces2.Text = mnuPlaces1.Text
        mnuPlaces1.Text = _fileFolder
        ' Uses drop-down indexes 0 to 8, so mnuPlaces1 to mnuPlaces9 must be the first nine items
        ' in that order for this loop to match the shift above. Blank slots are hidden.
        For counter As Integer = 0 To 8
            If Len(mnuRecentPlaces.DropDownItems.Item(counter).Text) >= 1 Then
                mnuRecentPlaces.DropDownItems.Item(counter).Visible = True
            Else
                mnuRecentPlaces.DropDownItems.Item(counter).Visible = False
            End If
        Next
        ' Saved after every real change, so the registry always matches the menu.
        SaveRecentPlaces()
    End Sub

    ''' <summary>
    ''' Writes all nine texts, blanks included, so the stored array always has nine entries.
    ''' LoadRecentPlaces reads indexes 0 to 8 from that array.
    ''' </summary>
    Private Sub SaveRecentPlaces()
        Dim Sa(8) As String
        For x As Integer = 0 To 8
            Sa(x) = mnuRecentPlaces.DropDownItems.Item(x).Text
        Next
        Dim ProgramKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True)
        ProgramKey.SetValue("Recent Places", Sa, RegistryValueKind.MultiString)
        ProgramKey.Close()
    End Sub

    ''' <summary>
    ''' Restores the saved folders and packs them together: non-blank entries fill slots from 1
    ''' upward in stored order. For example, stored "", "C:\A", "", "C:\B" gives slot 1 = C:\A and
    ''' slot 2 = C:\B. Slots that get no entry keep their designer text and visibility.
    ''' </summary>
    Private Sub LoadRecentPlaces()
        Dim ProgramKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True)
        ' When the value has never been written, the menu stays as designed and only the key is
        ' closed.
        If ProgramKey.GetValue("Recent Places") Is Nothing = False Then
            ' The value must be a string array with at least nine items, which is the shape
            ' SaveRecentPlaces writes.
            Dim tempSA As String() = ProgramKey.GetValue("Recent Places", "")
            Dim temp As String
            Dim counter As Integer
            For x As Integer = 0 To 8
                temp = tempSA(x)
                If temp <> "" Then
                    counter = counter + 1
                    Select Case counter
                        Case 1
                            mnuPlaces1.Visible = True
                            mnuPlaces1.Text = temp
                        Case 2
                            mnuPlaces2.Visible = True
                            mnuPlaces2.Text = temp
                        Case 3
                            mnuPlaces3.Visible = True
                            mnuPlaces3.Text = temp
                        Case 4
                            mnuPlaces4.Visible = True
                            mnuPlaces4.Text = temp
                        Case 5
                            mnuPlaces5.Visible = True
                            mnuPlaces5.Text = temp
                        Case 6
                            mnuPlaces6.Visible = True
                            mnuPlaces6.Text = temp
                        Case 7
                            mnuPlaces7.Visible = True
                            mnuPlaces7.Text = temp
                        Case 8
                            mnuPlaces8.Visible = True
                            mnuPlaces8.Text = temp
                        Case 9
                            mnuPlaces9.Visible = True
                            mnuPlaces9.Text = temp
                    End Select
                End If
            Next
        End If
        ProgramKey.Close()
    End Sub

    ''' <summary>
    ''' Opens the folder in the item's text as the root of a new Windows Explorer window, using the
    ''' /root switch.
    ''' </summary>
    Private Sub OpenInExplorer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlaces1.Click, mnuPlaces2.Click, mnuPlaces3.Click, mnuPlaces4.Click, mnuPlaces5.Click, mnuPlaces6.Click, mnuPlaces7.Click, mnuPlaces8.Click, mnuPlaces9.Click
        Dim mnuItem As ToolStripMenuItem = sender
        Process.Start("explorer.exe", "/root," & mnuItem.Text)
    End Sub

    ''' <summary>
    ''' Runs before the automatic updater installs. Answering No cancels the install. Answering Yes
    ''' empties the LicenseAccept registry value and sets _skipSavePrompt, the same flag the
    ''' language restart sets.
    ''' </summary>
    Private Sub ConfirmUpdate(ByVal sender As Object, ByVal e As wyDay.Controls.BeforeArgs) Handles AutomaticUpdater1.BeforeInstalling
        Dim msgbox As New NORLETEC_Message_Box.NORLETECMsgBox
        With msgbox
            Dim ret As Integer = .Display(_resources.GetString("sUpdateWarning"), _
                    MsgBoxStyle.YesNo, _
                    _resources.GetString("sMsgBoxTitle"), _resources.GetString("sYes"), _resources.GetString("sNo"), "", Nothing, Nothing)

            ' Cancelling stops the install, and nothing below runs.
            If ret = MsgBoxResult.No Then
                AutomaticUpdater1.Cancel()
                Exit Sub
            End If
        End With
        ' Reached only after Yes, so a cancelled update leaves the registry unchanged.
        Dim ProgramKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True)
        ProgramKey.SetValue("LicenseAccept", "")
        ProgramKey.Close()
        _skipSavePrompt = True
    End Sub



    ''' <summary>
    ''' After Yes, the dirty and skip flags are cleared and set before Application.Restart closes
    ''' this instance. The Language registry value is emptied first, so the new instance reads an
    ''' empty value.
    ''' </summary>
    Private Sub ConfirmLanguageChangeRestart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLanguage.Click
        Dim msgbox As New NORLETEC_Message_Box.NORLETECMsgBox
        With msgbox
            Dim ret As Integer = .Display(_resources.GetString("sWarning"), _
                    MsgBoxStyle.YesNo, _
                    _resources.GetString("sMsgBoxTitle"), _resources.GetString("sYes"), _resources.GetString("sNo"), "", Nothing, Nothing)
            If ret = MsgBoxResult.No Then Exit Sub
        End With
        _dataChanged = False
        _skipSavePrompt = True
        Dim ProgramKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True)
        ProgramKey.SetValue("Language", "")
        ProgramKey.Close()
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Only the odd-numbered controls 9 to 21 raise into this handler, and each change is copied to
    ''' all fourteen controls 8 to 21. A change made on an even-numbered control in that range is
    ''' not copied here. The static flag makes any nested UnitsChanged call return at once, so the
    ''' copy runs only once for each outer change.
    ''' </summary>
    Private Sub SyncDisplayUnits(ByVal sender As Object) Handles UnitConvert21.UnitsChanged, UnitConvert19.UnitsChanged, UnitConvert17.UnitsChanged, UnitConvert15.UnitsChanged, UnitConvert13.UnitsChanged, UnitConvert11.UnitsChanged, UnitConvert9.UnitsChanged
        Static YetReentered As Boolean = False
        Dim wConvert As UnitConvert
        If YetReentered = True Then Exit Sub
        YetReentered = True
        wConvert = sender
        UnitConvert8.DisplayUnit = wConvert.DisplayUnit
        UnitConvert9.DisplayUnit = wConvert.DisplayUnit
        UnitConvert10.DisplayUnit = wConvert.DisplayUnit
        UnitConvert11.DisplayUnit = wConvert.DisplayUnit
        UnitConvert12.DisplayUnit = wConvert.DisplayUnit
        UnitConvert13.DisplayUnit = wConvert.DisplayUnit
        UnitConvert14.DisplayUnit = wConvert.DisplayUnit
        UnitConvert15.DisplayUnit = wConvert.DisplayUnit
        UnitConvert16.DisplayUnit = wConvert.DisplayUnit
        UnitConvert17.DisplayUnit = wConvert.DisplayUnit
        UnitConvert18.DisplayUnit = wConvert.DisplayUnit
        UnitConvert19.DisplayUnit = wConvert.DisplayUnit
        UnitConvert20.DisplayUnit = wConvert.DisplayUnit
        UnitConvert21.DisplayUnit = wConvert.DisplayUnit
        ' A unit change counts as an unsaved edit.
        _dataChanged = True
        YetReentered = False
    End Sub

    ''' <summary>
    ''' One-way link: a change on UnitConvert7 copies to UnitConvert6, but a change on UnitConvert6
    ''' is not copied back here.
    ''' </summary>
    Private Sub CopyDisplayUnitFromUnit7(ByVal sender As Object) Handles UnitConvert7.UnitsChanged
        UnitConvert6.DisplayUnit = UnitConvert7.DisplayUnit
        _dataChanged = True
    End Sub

    ''' <summary>
    ''' The same one-way link, from UnitConvert5 to UnitConvert4.
    ''' </summary>
    Private Sub CopyDisplayUnitFromUnit5(ByVal sender As Object) Handles UnitConvert5.UnitsChanged
        UnitConvert4.DisplayUnit = UnitConvert5.DisplayUnit
        _dataChanged = True
    End Sub

    ''' <summary>
    ''' A change on UnitConvert1 or UnitConvert3 sets controls 0 to 3 to the same unit, refreshes
    ''' the base-unit label, and gives UnitConvert22 the matching absolute or vacuum unit. It uses
    ''' the same static guard as SyncDisplayUnits.
    ''' </summary>
    Private Sub ApplyPressureDisplayUnit(ByVal sender As Object) Handles UnitConvert1.UnitsChanged, UnitConvert3.UnitsChanged
        Static YetReentered As Boolean = False
        Dim wConvert As UnitConvert
        If YetReentered = True Then Exit Sub
        YetReentered = True
        wConvert = sender
        UnitConvert0.DisplayUnit = wConvert.DisplayUnit
        UnitConvert1.DisplayUnit = wConvert.DisplayUnit
        UnitConvert2.DisplayUnit = wConvert.DisplayUnit
        UnitConvert3.DisplayUnit = wConvert.DisplayUnit
        lblPressDiffUnits.Text = GetBaseUnitName()

        ' The unit is upper-cased before matching, so case does not matter. For example, "kPag"
        ' becomes "KPAG" and sets UnitConvert22 to "KPaA", and "inHgG" gives "inHgVac". Any unit
        ' not listed leaves UnitConvert22 unchanged.
        Select Case wConvert.DisplayUnit.ToUpper
            Case "PSIG", "PSIA"
                UnitConvert22.DisplayUnit = "psiA"
            Case "KPAG", "KPAA"
                UnitConvert22.DisplayUnit = "KPaA"
            Case "MPAG", "MPAA"
                UnitConvert22.DisplayUnit = "MpaA"
            Case "BARG", "BARA"
                UnitConvert22.DisplayUnit = "barA"
            Case "KGF/CM²G", "KGF/CM²A"
                UnitConvert22.DisplayUnit = "Kgf/cm²A"
            Case "OZ/IN²G", "OZ/IN²A"
                UnitConvert22.DisplayUnit = "oz/in²A"
            Case "INHGG", "INHGVAC"
                UnitConvert22.DisplayUnit = "inHgVac"
            Case "INH2OG", "INH2OVAC"
                UnitConvert22.DisplayUnit = "inH2OVac"
            Case "MMHGG", "MMHGVAC"
                UnitConvert22.DisplayUnit = "mmHgVac"
            Case "CMHGG", "CMHGVAC"
                UnitConvert22.DisplayUnit = "cmHgVac"
            Case "ATM"
                UnitConvert22.DisplayUnit = "Atm"
        End Select
        _dataChanged = True
        YetReentered = False
    End Sub

    ''' <summary>
    ''' Pressing Enter in any of the 23 unit controls moves focus forward in tab order. The search
    ''' only stops at tab stops, enters nested containers, and wraps around after the last control.
    ''' </summary>
    Private Sub AdvanceFocusFromUnit(ByVal sender As Object) Handles UnitConvert0.EnterKeyPressed, UnitConvert1.EnterKeyPressed, UnitConvert22.EnterKeyPressed, UnitConvert21.EnterKeyPressed, UnitConvert20.EnterKeyPressed, UnitConvert19.EnterKeyPressed, UnitConvert18.EnterKeyPressed, UnitConvert17.EnterKeyPressed, UnitConvert16.EnterKeyPressed, UnitConvert15.EnterKeyPressed, UnitConvert14.EnterKeyPressed, UnitConvert13.EnterKeyPressed, UnitConvert12.EnterKeyPressed, UnitConvert11.EnterKeyPressed, UnitConvert10.EnterKeyPressed, UnitConvert9.EnterKeyPressed, UnitConvert8.EnterKeyPressed, UnitConvert7.EnterKeyPressed, UnitConvert6.EnterKeyPressed, UnitConvert5.EnterKeyPressed, UnitConvert4.EnterKeyPressed, UnitConvert3.EnterKeyPressed, UnitConvert2.EnterKeyPressed

        Dim wUnitConvert As UnitConvert
        wUnitConvert = sender
        Me.SelectNextControl(wUnitConvert, True, True, True, True)

    End Sub

    ''' <summary>
    ''' New-file command. The prompt appears only when there are unsaved changes. After a Yes, or
    ''' when nothing has changed, the form is reset first and DefineModels runs after it.
    ''' </summary>
    Private Sub ConfirmDiscardAndReset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewFile.Click
        Dim msgbox As New NORLETEC_Message_Box.NORLETECMsgBox
        ' The prompt appears only when there are unsaved changes. Answering No keeps everything.
        If _dataChanged = True Then
            With msgbox
                If .Display(_resources.GetString("sNotSavedWarning2"), MsgBoxStyle.YesNo, _resources.GetString("sMsgBoxTitle"), _resources.GetString("sYes"), _resources.GetString("sNo"), "", Nothing, Nothing) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End With
        End If
        ResetForm()
        DefineModels()
    End Sub

    ''' <summary>
    ''' Searches only the direct children of parent, not nested containers, and returns the first
    ''' exact, case-sensitive name match or Nothing. ResetForm therefore needs UnitConvert0 to
    ''' UnitConvert22 to sit directly inside gbRanges.
    ''' </summary>
    Private Function FindControlByName(ByVal parent As Control, ByVal controlName As String) As Control
        For Each ctl As Control In parent.Controls
            If ctl.Name = controlName Then
                Return ctl
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Puts the form and Config back to defaults. _isLoading stays True for the whole reset.
    ''' _dataChanged is cleared last, so any change flags raised while the values are rewritten do
    ''' not survive the reset.
    ''' </summary>
    Private Sub ResetForm()
        ' Commits any cell still being edited before its row is overwritten below.
        Grid1.EndEdit()
        lblBaseConditions.Visible = False
        _isLoading = True
        ProgressBar1.Visible = False
        Label14.Visible = False
        mnuEnglishUnits.Checked = False
        mnuMetric.Checked = False
        Me.Text = "NORLETEC's eRCM Evaluator Software"
        Dim counter As Integer
        ' Each control first gets a wide range and a zero display value. The specific ReturnValue
        ' defaults below come after this loop, so the zeroing does not overwrite them.
        For counter = 0 To 22
            Dim wConvert As UnitConvert = CType(FindControlByName(gbRanges, "UnitConvert" & CStr(counter)), UnitConvert)
            wConvert.Min = -999999
            wConvert.Max = 999999
            wConvert.DisplayValue = 0
        Next
        UnitConvert20.ReturnValue = 80
        UnitConvert21.ReturnValue = 80
        UnitConvert22.ReturnValue = 99999
        UnitConvert6.ReturnValue = 100
        UnitConvert7.ReturnValue = 100
        ' Grid rows start at 0 but Config.Models starts at 1. Row 0 is labelled "Model 1" and
        ' matches Models(1).
        For counter = 0 To ModelCount - 1
            Grid1(0, counter).Value = "Model " & CStr(counter + 1)
            Grid1(1, counter).Value = False
            Grid1(2, counter).Value = Nothing
            ' Column 2 is emptied and shaded light grey.
            Grid1(2, counter).Style.BackColor = Color.LightGray
            Grid1(3, counter).Value = False
            Grid1(4, counter).Value = False
            ' Column 5's drop-down list is emptied and its value set to an empty string.
            Dim comboCell As DataGridViewComboBoxCell = CType(Grid1(5, counter), DataGridViewComboBoxCell)
            comboCell.Items.Clear()
            comboCell.Value = ""
            Grid1(6, counter).Value = Nothing
        Next
        With Config
            .AtmPressure = 14.7F
            .BasePressure = 14.7F
            .BaseTemperature = 60
            For counter = 1 To ModelCount
                .Models(counter).ViewerFile = "".ToCharArray()
                .Models(counter).SecondaryViewerFile = "".ToCharArray()
                .Models(counter).Name = ""
                .StepDownSuction(counter) = False
                .FixedLoadStep(counter) = -1
                .IgnoreSafeSpeed(counter) = False
                .LowestSuction(counter) = 0
            Next
            .PointCountIndex = 1
            .MaxPressureDifference = 99999
            .SpecialMode = False
        End With
        ' Runs after Config.AtmPressure is reset, so it receives the default value.
        ApplyAtmPressure(Me, Config.AtmPressure)
        ' Selects the second entry when the list has items.
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 1
        Else
            ComboBox1.SelectedIndex = -1
        End If
        ' Clearing txtReport.Tag lets ShowDefaultReport write the placeholder report again.
        _filePath = ""
        _fileFolder = ""
        txtReport.Tag = ""
        ShowDefaultReport()
        ResetCalculationState()
        _isLoading = False
        _dataChanged = False
    End Sub

    ''' <summary>
    ''' Zeroes the flow total and covered-point count for models 1 to ModelCount, and also sets
    ''' RandomSeed to 0.
    ''' </summary>
    Private Sub ResetCalculationState()
        Dim counter As Integer
        With Config
            For counter = 1 To ModelCount
                .TotalFlow(counter) = 0
                .CoveredPoints(counter) = 0
                .RandomSeed = 0
            Next
        End With
    End Sub

    ''' <summary>
    ''' txtReport.Tag marks the report: an empty tag lets the placeholder be written, and "*" stops
    ''' later calls from overwriting it. ResetForm empties the tag first, so every reset brings the
    ''' placeholder back.
    ''' </summary>
    Private Sub ShowDefaultReport()
        If txtReport.Tag = "" Then
            Dim report As String = "Evaluation Report:" & vbCrLf & vbCrLf
            report &= "Report needs to be executed." & vbCrLf & vbCrLf
            report &= "Notes:" & vbCrLf
            report &= vbCrLf
            report &= "  * eRCM Viewer files not found will be ignored." & vbCrLf
            report &= vbCrLf
            report &= "  * eRCM Viewer models skipped if operating ranges are not" & vbCrLf
            report &= "     compatiable with specified ranges." & vbCrLf
            report &= vbCrLf
            report &= "  * COPAC/VVP devices not currently supported." & vbCrLf
            report &= vbCrLf
            txtReport.Text = report
            txtReport.Tag = "*"
        End If
    End Sub


End Class
