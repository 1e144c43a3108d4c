' Handles the form's menu commands, grid editing and report output. BuildReport gathers the
' evaluated models, the range controls and txtReport into _reportText. PrintReport and
' CopyReportToClipboard each rebuild that text before use, and printing then consumes it page by
' page in PrintReportPage. SelectRow stores the row under the mouse in _clickedRow so ResetRow
' knows which model to clear. Grid row n always maps to Config entry n+1. Changes through the unit
' controls, ComboBox1 or the model dialog set _dataChanged, but ComboBox1 changes are ignored
' while _isLoading is set.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Printing

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents cmdEvaluate As System.Windows.Forms.Button
    Friend WithEvents chkUseMaxPressDiff As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBrowseTextFile As System.Windows.Forms.Button
    Friend WithEvents chkUseTextFilePoints As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Shown by BrowseTextFile, and only reachable while chkUseTextFilePoints is checked, because
    ''' UpdateTextFileControls hides the browse button otherwise.
    ''' </summary>
    Friend WithEvents OpenTextFileDialog As System.Windows.Forms.OpenFileDialog

    Private Sub OpenViewerFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewCurrenteRCMFile.Click
        ' Ending the edit first commits any path still being typed into the cell, so column 6 is
        ' read with its latest value.
        Grid1.EndEdit()
        Dim FileName As String = CStr(Grid1.Item(6, Grid1.CurrentRow.Index).Value)

        If File.Exists(FileName) Then
            Try
                ' Process.Start on a file path opens it with the program the shell associates with
                ' its extension, so a missing association ends up in the Catch.
                Process.Start(FileName)
            Catch ex As Exception
                Dim NORLETECMsgBox1 As New NORLETEC_Message_Box.NORLETECMsgBox()
                NORLETECMsgBox1.Display(_resources.GetString("sViewerFailed"), MsgBoxStyle.OkOnly, _resources.GetString("sMsgBoxTitle"), "", _resources.GetString("sOk"), "", Nothing, Nothing)
            End Try
        Else
            Dim NORLETECMsgBox2 As New NORLETEC_Message_Box.NORLETECMsgBox()
            NORLETECMsgBox2.Display(_resources.GetString("sFileFindError"), MsgBoxStyle.OkOnly, _resources.GetString("sMsgBoxTitle"), "", _resources.GetString("sOk"), "", Nothing, Nothing)
        End If
    End Sub

    Private Sub MarkDirtyOnChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Code that fills ComboBox1 while loading would otherwise mark a freshly loaded setup as
        ' modified.
        If Not _isLoading Then
            _dataChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Any edit in UnitConvert0 to UnitConvert22 makes earlier progress output stale, so the
    ''' progress bar and Label14 are hidden and the data is marked changed.
    ''' </summary>
    Private Sub HideProgress(ByVal TextValue As Object) Handles UnitConvert0.TextAltered, UnitConvert1.TextAltered, UnitConvert22.TextAltered, UnitConvert21.TextAltered, UnitConvert20.TextAltered, UnitConvert19.TextAltered, UnitConvert18.TextAltered, UnitConvert17.TextAltered, UnitConvert16.TextAltered, UnitConvert15.TextAltered, UnitConvert14.TextAltered, UnitConvert13.TextAltered, UnitConvert12.TextAltered, UnitConvert11.TextAltered, UnitConvert10.TextAltered, UnitConvert9.TextAltered, UnitConvert8.TextAltered, UnitConvert7.TextAltered, UnitConvert6.TextAltered, UnitConvert5.TextAltered, UnitConvert4.TextAltered, UnitConvert3.TextAltered, UnitConvert2.TextAltered
        _dataChanged = True
        ProgressBar1.Visible = False
        Label14.Visible = False
    End Sub

    Private Sub PrintReportPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim numChars As Integer
        Dim numLines As Integer
        ' MeasureString returns how many characters fit inside the margins, and that count is cut
        ' off after drawing so the next PrintPage call starts where this page ended. For example, a
        ' 5000-character report with 3200 fitting leaves 1800 for page two. Printing empties the
        ' text, so BuildReport must run again before each print.
        Using reportFont As New Font("Courier New", 10)
            e.Graphics.MeasureString(_reportText, reportFont, e.MarginBounds.Size, StringFormat.GenericTypographic, numChars, numLines)
            e.Graphics.DrawString(_reportText, reportFont, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
        End Using
        _reportText = _reportText.Substring(numChars)
        ' Setting HasMorePages to True makes PrintDocument raise PrintPage again with the
        ' shortened text, and False ends the print job.
        e.HasMorePages = _reportText.Length > 0

    End Sub

    ''' <summary>
    ''' Puts the full report into _reportText. If no model among 1 to 50 was evaluated, it
    ''' stays empty, and the print and copy handlers read that as nothing to output.
    ''' </summary>
    Private Sub BuildReport()
        _reportText = ""
        Dim lbl As Label
        Dim uc As UnitConversion.UnitConvert
        Dim Report As String
        Dim I As Integer
        Dim TempStr As String
        Dim Count As Integer = 0

        ' Models are counted only to decide whether any report is built at all, and the same
        ' ModelEvaluated test then picks the lines below.
        For I = 1 To ModelCount
            If Config.ModelEvaluated(I) Then
                Count += 1
            End If
        Next I

        If Count <> 0 Then
            Report = vbCrLf
            Report = Report & _resources.GetString("sReport00") & "          ©2001-2014 Contoso Ltd." & vbCrLf
            Report = Report & "Date: " & FormatDateTime(Now, DateFormat.LongDate) & vbCrLf & vbCrLf
            Report = Report & _resources.GetString("sReport01") & vbCrLf
            For I = 1 To ModelCount
                If Config.ModelEvaluated(I) Then
                    TempStr = New String(Config.Models(I).ViewerFile)
                    Report = Report & "Model-" & Convert.ToString(Grid1.Item(0, I - 1).Value) & ": " & TempStr & vbCrLf
                End If
            Next I
            Report &= vbCrLf
            Report = Report & _resources.GetString("sReport02") & vbCrLf
            ' The padding puts the two headings roughly above the 10-character value columns that
            ' follow the 50-character label column.
            Report = Report & Space(54) & _resources.GetString("sMinimum") & Space(4) & _resources.GetString("sMaximum") & vbCrLf

            ' Rows 0 to 10 each pair LabelI with UnitConvert(2I) as minimum and UnitConvert(2I+1)
            ' as maximum. For example, I = 3 reads Label3, UnitConvert6 and UnitConvert7. Row 11
            ' holds the single optional pressure difference value, and row 12 holds a unit line
            ' only.
            For I = 0 To 12
                If I = 11 Then
                    If chkUseMaxPressDiff.Checked Then
                        ' Only one value is printed here, so it gets a wider field placed after
                        ' the label rather than separate minimum and maximum columns.
                        Report = Report & Strings.Right(Space(50) & chkUseMaxPressDiff.Text, 50) & Strings.Right(Space(15) & CStr(UnitConvert22.DisplayValue), 31) & Strings.Left(Space(5) & UnitConvert22.DisplayUnit, 15) & vbCrLf
                    Else
                        Report = Report & Strings.Right(Space(50) & _resources.GetString("sNotUsed"), 50) & vbCrLf
                    End If
                ElseIf I = 12 Then
                    ' Only the unit of UnitConvert23 appears, right-aligned in 31 characters, with
                    ' no value. Exit For ends the loop on what is already its last pass.
                    Report = Report & Strings.Right(Space(50) & Label12.Text, 50) & Strings.Right(Space(65) & UnitConvert23.DisplayUnit, 31) & vbCrLf
                    Exit For
                Else
                    lbl = FindControlByName(gbRanges, "Label" & CStr(I))
                    uc = FindControlByName(gbRanges, "UnitConvert" & CStr(I * 2))
                    ' Right(Space(50) & text, 50) right-aligns the label in 50 characters and cuts
                    ' longer labels from the left. For example, a 5-character label gets 45
                    ' leading spaces. Each value is right-aligned in 10 characters the same way.
                    Report = Report & Strings.Right(Space(50) & lbl.Text, 50) & Strings.Right(Space(35) & CStr(uc.DisplayValue), 10)
                    uc = FindControlByName(gbRanges, "UnitConvert" & CStr(I * 2 + 1))
                    ' The unit comes only from the maximum control and is assumed to match the
                    ' minimum's unit. Left(Space(5) & unit, 15) gives it 5 leading spaces and
                    ' keeps at most 10 of its characters.
                    Report = Report & Strings.Right(Space(35) & CStr(uc.DisplayValue), 10) & Strings.Left(Space(5) & uc.DisplayUnit, 15) & vbCrLf
                End If
            Next I

            Report &= vbCrLf
            Report = Report & _resources.GetString("sReport03") & vbCrLf
            Report &= "===========================================================" & vbCrLf
            TempStr = txtReport.Text
            ' The free text from txtReport is appended unchanged after the separator, so its own
            ' line breaks shape the end of the report.
            Report &= TempStr
            _reportText = Report
        End If
    End Sub

    Private Sub PrintReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click


        ' A rebuild is needed here because a previous print emptied _reportText while paging
        ' through it.
        BuildReport()
        If _reportText <> "" Then
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If

    End Sub

    Private Sub SetPrintMargins(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Margins are given in hundredths of an inch. Setting them at BeginPrint means the
        ' MarginBounds used by every PrintPage call of this job already reflect them.
        PrintDocument1.DefaultPageSettings.Margins = New Margins(10, 10, 10, 10)

    End Sub

    Private Sub CopyReportToClipboard(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopy.Click
        Dim NORLETECMsgBox1 As New NORLETEC_Message_Box.NORLETECMsgBox()

        BuildReport()
        ' An empty report is never put on the clipboard, because Clipboard.SetText rejects empty
        ' text.
        If _reportText.Length > 1 Then
            System.Windows.Forms.Clipboard.SetText(_reportText)
            NORLETECMsgBox1.Display(_resources.GetString("sReportCopied"), MsgBoxStyle.OkOnly, _resources.GetString("sMsgBoxTitle"), "", _resources.GetString("sOk"), "", Nothing, Nothing)
        End If
    End Sub

    Private Sub ResetRow(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResetRow.Click
        'Reset selected model to default values.

        Grid1.Item(0, _clickedRow).Value = "Model " & _clickedRow + 1
        ' Clearing the checkbox in column 1 is paired with clearing Config.StepDownSuction. Column
        ' 2 is only greyed here, and its read-only state is set by UpdateRowEditState.
        Grid1.Item(1, _clickedRow).Value = False
        Config.StepDownSuction(_clickedRow + 1) = False
        Grid1.Item(2, _clickedRow).Value = ""
        Grid1.Item(2, _clickedRow).Style.BackColor = Color.LightGray
        Config.LowestSuction(_clickedRow + 1) = 0
        Grid1.Item(3, _clickedRow).Value = False
        Config.IgnoreSafeSpeed(_clickedRow + 1) = False
        Grid1.Item(4, _clickedRow).Value = False
        Dim Combo2 As DataGridViewComboBoxCell = Grid1.Item(5, _clickedRow)
        ' The first item becomes the default choice. If the combo has no items, its value is left
        ' unchanged.
        If Combo2.Items.Count > 0 Then Combo2.Value = Combo2.Items.Item(0)
        Grid1.Item(5, _clickedRow).Style.BackColor = Color.LightGray

        ' Column 5's selection is reset to -1 in Config.FixedLoadStep, together with the combo
        ' default above.
        Config.FixedLoadStep(_clickedRow + 1) = -1
        Grid1.Item(6, _clickedRow).Value = ""
        ' The viewer file is cleared in both the grid and Config.Models, so BuildReport and
        ' DefineModels see the same empty value.
        Config.Models(_clickedRow + 1).ViewerFile = ""
    End Sub

    Private Sub CollapseGridFromMenu(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCollapseGrid.Click
        cmdCollapseGrid.PerformClick()
    End Sub

    Private Sub HideContextMenu(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCancel.Click
        ContextMenuStrip1.Hide()
    End Sub


    Private Sub ShowLicense(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLicense.Click
        LicenseForm.cmdReject.Visible = False
        LicenseForm.TextBox2.Visible = False
        LicenseForm.cmdAccept.Text = _resources.GetString("sOk")
        LicenseForm.ShowDialog(Me)
    End Sub

    Private Sub SelectRow(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseDown
        ' Header clicks have row index -1 and leave the last chosen row in place, so the context
        ' menu still acts on a real model row.
        If e.RowIndex >= 0 Then
            _clickedRow = e.RowIndex
        End If
    End Sub

    Private Sub CommitGridEdit(sender As Object, e As EventArgs) Handles Grid1.CurrentCellDirtyStateChanged
        ' Checkbox cells in columns 1 and 4 normally hold their new state uncommitted until focus
        ' leaves the cell. Committing as soon as the cell becomes dirty makes the change take
        ' effect immediately.
        If Grid1.CurrentCell.ColumnIndex = 1 Or Grid1.CurrentCell.ColumnIndex = 4 Then
            Grid1.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub UpdateTextFileControls(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseTextFilePoints.CheckedChanged

        cmdBrowseTextFile.Visible = chkUseTextFilePoints.Checked
        ' The text file and ComboBox1 are alternative sources, so enabling one disables the other.
        ComboBox1.Enabled = Not chkUseTextFilePoints.Checked

    End Sub

    Private Sub BrowseTextFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowseTextFile.Click
        OpenTextFileDialog.ShowDialog()
    End Sub

    Private Sub ToggleFileLogging(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label11.DoubleClick
        ' The pressure file logging switch is toggled by double-clicking Label11.
        _isPointLogging = Not _isPointLogging
        MsgBox("Pressure File logging: " & CStr(_isPointLogging))
    End Sub

    Private Sub UpdateRowEditState(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Column 1 controls whether column 2 can be edited, and column 4 controls column 5. A
        ' cleared box greys its partner and makes it read-only.
        Select Case e.ColumnIndex
            Case 1
                ' With Option Strict Off, the cell value is compared to False through late
                ' binding, so an unset value is treated like False.
                If Grid1.Item(1, e.RowIndex).Value = False Then
                    Grid1.Item(2, e.RowIndex).Style.BackColor = Color.LightGray
                    Grid1.Item(2, e.RowIndex).ReadOnly = True
                Else
                    Grid1.Item(2, e.RowIndex).Style.BackColor = Color.White
                    Grid1.Item(2, e.RowIndex).ReadOnly = False
                End If
            Case 4
                If Grid1.Item(4, e.RowIndex).Value = False Then
                    Grid1.Item(5, e.RowIndex).Style.BackColor = Color.LightGray
                    Grid1.Item(5, e.RowIndex).ReadOnly = True
                Else
                    Grid1.Item(5, e.RowIndex).Style.BackColor = Color.White
                    Grid1.Item(5, e.RowIndex).ReadOnly = False
                End If
        End Select
    End Sub


    Private Sub SetMetricUnits(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMetric.Click
        ' If clicking the already-checked item unchecked it, it is checked again, so one unit
        ' system always stays selected. Only a real switch calls the parameterless SetMetricUnits
        ' overload.
        If mnuMetric.Checked Then
            mnuEnglishUnits.Checked = False
            SetMetricUnits()
        Else
            mnuMetric.Checked = True
        End If
    End Sub


    Private Sub SetEnglishUnits(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnglishUnits.Click
        If mnuEnglishUnits.Checked Then
            mnuMetric.Checked = False
            ' Same pattern as the metric handler: the two menu items exclude each other, and only
            ' a real change calls SetImperialUnits.
            SetImperialUnits()
        Else
            mnuEnglishUnits.Checked = True
        End If
    End Sub


    Private Sub UpdateMaxPressDiffLock(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseMaxPressDiff.CheckedChanged
        If chkUseMaxPressDiff.Checked Then
            ' Unlocking also moves focus to the field so the value can be typed at once.
            ' BuildReport prints this value only while the box is checked.
            UnitConvert22.LockText = False
            UnitConvert22.TextBackColor = Color.White
            UnitConvert22.Focus()
        Else
            UnitConvert22.LockText = True
            UnitConvert22.TextBackColor = Color.Gainsboro
        End If
    End Sub


    Private Sub OnDefineModelsClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDefineUnits.Click
        DefineModels()
    End Sub

    Private Sub DefineModels()
        Dim frmDefineUnits As New DefineModelsForm
        Dim I As Integer

        ' The grid's names and viewer files are copied into Config.Models before the dialog opens,
        ' so the dialog works on the current values.
        For I = 0 To Grid1.RowCount - 1
            Config.Models(I + 1).ViewerFile = Grid1.Item(6, I).Value
            Config.Models(I + 1).Name = Grid1.Item(0, I).Value
        Next I
        frmDefineUnits.ShowDialog(Me)
        ' After the dialog closes, the possibly changed atmospheric pressure is applied, and the
        ' base-condition label is hidden until new warnings arise.
        ApplyAtmPressure(Me, Config.AtmPressure)
        lblBaseConditions.Visible = False

        For I = 0 To Grid1.RowCount - 1
            Grid1.Item(6, I).Value = New String(Config.Models(I + 1).ViewerFile)
            Grid1.Item(0, I).Value = Config.Models(I + 1).Name
            ' Each model's load steps are rebuilt with its 1-based index, since the dialog may
            ' have changed the model definitions.
            PopulateLoadSteps(I + 1)
        Next I
        ' The data is marked changed however the dialog was closed.
        _dataChanged = True

    End Sub

    Private Sub ShowBaseConditionWarnings(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblBaseConditions.Click
        Dim norletecMsgBox1 As New NORLETEC_Message_Box.NORLETECMsgBox()
        ' The label acts as a link that shows every warning collected in _accumulatedWarnings.
        norletecMsgBox1.Display(_accumulatedWarnings, MsgBoxStyle.OkOnly, "eRCM Evaluator", "", _resources.GetString("sOk"), "", Nothing, Nothing)
    End Sub


    Private Sub HandleEscapeKey(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape is only recorded while cmdEvaluate is disabled, so the flag can only be raised
        ' while that button is unavailable.
        If Not cmdEvaluate.Enabled Then
            If eventArgs.KeyCode = Keys.Escape Then
                _escapePressed = True
            End If
        End If
    End Sub

    Private Sub OpenProductWebsite(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblLastVersion.Click
        ' Clicking the version label opens the product web page in the shell's default browser.
        Process.Start("https://vendor.example/ercm-pro/")
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the component list throws.
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
