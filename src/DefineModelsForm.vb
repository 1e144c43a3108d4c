#Region "Imports"
Imports System.ComponentModel
Imports System.IO
Imports eRCM_Kernel.AccessWBV
Imports Microsoft.VisualBasic.FileIO
#End Region

Public Class DefineModelsForm
#Region "Delcare Variables"
    Private mStateFlag As Boolean
    Private mGridInitialized As Boolean
    Private mOriginalWidth As Integer
#End Region
#Region "Events"
    ''' <summary>
    ''' Grid values go into config first so the model files and names are kept along with the
    ''' pressures and temperature.
    ''' </summary>
    Private Sub ContinueBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        SaveGridToConfig()
        With Helpers.Config
            ' The pressures and the temperature are kept in their returned units.
            .AtmPressure = UnitConvertAtmPress.ReturnValue
            .BasePressure = UnitConvertBasePress.ReturnValue
            .BaseTemperature = UnitConvertBaseTemp.ReturnValue
            ' One unit label serves both pressures; BasePressureChanged keeps the two pressure
            ' controls on the same unit.
            .PressureUnit = UnitConvertAtmPress.DisplayUnit
        End With
        Me.Close()
    End Sub
    Private Sub frmDefineUnits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Helpers.SetDoubleBuffered(Grid1, True)
        mOriginalWidth = Me.Width
        ' The fifty rows must exist before LoadGridFromConfig writes to them.
        Call InitializeGrid()
        'add a special mode column to the grid
        If Helpers.Config.SpecialMode Then
            Grid1.Columns(4).Visible = True
            lblSpecialMode.Visible = True
        End If
        Call LoadGridFromConfig()
        With Helpers.Config
            'Pressures
            UnitConvertAtmPress.DisplayUnit = .PressureUnit
            UnitConvertAtmPress.ReturnValue = .AtmPressure
            UnitConvertBasePress.DisplayUnit = .PressureUnit
            UnitConvertBasePress.ReturnValue = .BasePressure
            'Temperatures
            UnitConvertBaseTemp.DisplayUnit = New String(.StageTemperatureUnits(1).Data)
            UnitConvertBaseTemp.ReturnValue = .BaseTemperature
        End With
    End Sub
    Private Sub LoadGridFromConfig()
        Dim ii As Integer
        ' Config models are numbered 1 to 50 while grid rows start at 0, so model ii fills row ii
        ' - 1.
        For ii = 1 To ModelCount
            With Helpers.Config.Models(ii)
                ' The viewer files are character arrays shown as strings.
                Grid1(3, ii - 1).Value = New String(.ViewerFile)
                Grid1(4, ii - 1).Value = New String(.SecondaryViewerFile)
                Grid1(1, ii - 1).Value = .Name
            End With
        Next
    End Sub
    Private Sub InitializeGrid()
        ' The guard keeps a second call from adding another fifty rows.
        If mGridInitialized = False Then
            With Grid1
                .Rows.Add(ModelCount)
                ' Widths follow the grid width: at 710 pixels the columns get 71, 99 and 71, and
                ' the file column fills the rest.
                .Columns(0).Width = .Width * 0.1
                .Columns(1).Width = .Width * 0.14
                .Columns(2).Width = .Width * 0.1
                Dim ii As Integer
                For ii = 0 To .RowCount - 1
                    .Item(0, ii).Value = "#" & ii + 1
                Next ii
            End With
            mGridInitialized = True
        End If
    End Sub
    Private Sub dataFilesGrid_CellContentClick( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellContentClick
        ' Column 2 is the browse button; a chosen file lands in the file column of the same row.
        If Grid1.CurrentCell.ColumnIndex = 2 Then
            OpenFileDialog1.Filter = "eRCM Viewer File (*.rvf)|*.rvf"
            If OpenFileDialog1.ShowDialog <> DialogResult.Cancel Then
                Grid1(3, Grid1.CurrentCell.RowIndex).Value = OpenFileDialog1.FileName
            End If
        End If
    End Sub
    Private Sub SaveGridToConfig()
        Dim ii As Integer
        For ii = 1 To ModelCount
            With Helpers.Config.Models(ii)
                ' Each cell's string is turned back into a character array for the model.
                .ViewerFile = CType(Grid1(3, ii - 1).Value, Char())
                .SecondaryViewerFile = CType(Grid1(4, ii - 1).Value, Char())
                .Name = CType(Grid1(1, ii - 1).Value, String)
            End With
        Next
    End Sub
    Private Sub Grid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Grid1.DragDrop
        Dim j As Integer, i As Integer
        Dim FirstOpenRow As Integer
        Grid1.EndEdit()
        'Load all files names (fullfilepaths) into an array of files
        Dim MyFiles() As String
        MyFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
        'Loop through the grid and pick the first open spot we have
        For i = 0 To Grid1.RowCount - 1
            ' The scan finds the first row whose file column is empty; new files fill from there.
            If Grid1.Item(3, i).Value = "" Or Grid1.Item(3, i).Value = Nothing Then
                FirstOpenRow = i
                Exit For
            End If
        Next
        Grid1.EndEdit()
        'Loop through each file in array
        For j = MyFiles.GetLowerBound(0) To MyFiles.GetUpperBound(0)
            'check extension of file
            If LCase(System.IO.Path.GetExtension(MyFiles(j))) = ".rvf" Then
                'Find the next open spot in the grid
                For i = FirstOpenRow To Grid1.RowCount - 1
                    If Grid1.Item(3, i).Value = "" Or Grid1.Item(3, i).Value = Nothing Then
                        Grid1.Item(3, i).Value = MyFiles(j)
                        FirstOpenRow = FirstOpenRow + 1
                        Exit For
                    End If
                Next
            Else ' if the files ext doesn't match, don't allow it to be dropped
            End If
        Next
        ' Dropped files go to config at once, not only on Continue.
        SaveGridToConfig()
    End Sub
    Private Sub Grid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Grid1.DragEnter
        ' Only file drops show the copy cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub Grid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid1.KeyDown
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Then
            Dim ii, nn As Integer
            For ii = 0 To Grid1.RowCount - 1
                ' The loop starts at column 1 so the read-only model number is never cleared.
                For nn = 1 To Grid1.ColumnCount - 1
                    If Grid1.Item(nn, ii).Selected Then
                        Grid1.Item(nn, ii).Value = ""
                    End If
                Next
            Next
        End If
        If e.KeyCode = Keys.V AndAlso e.Modifiers = Keys.Control Then
            Dim lines As String()
            Dim line As String
            Dim values As String()
            Dim i As Integer
            ' Clipboard rows are split on CRLF and their fields on tabs, so a block copied from a
            ' spreadsheet pastes as a block.
            lines = Split(System.Windows.Forms.Clipboard.GetText(), vbCrLf)
            Dim lineCount As Integer = lines.GetUpperBound(0)
            Dim j As Integer = Grid1.CurrentCell.RowIndex
            For i = 0 To lineCount
                'For now, we'll start in the current column
                'and add sequentially to the right
                'Until we run out of columns in the destination.
                Dim k As Integer = Grid1.CurrentCell.ColumnIndex
                'If the row is visible, paste into it. Taken care of by the AllowUserToAddRows property,
                'In the event it allows users to enter rows past the current amount,
                'however, this should catch that in case they get past that
                'If we encounter a not-visible row
                'in between two rows that are visible...
                If Grid1.Rows(j).Visible = True Then
                    values = Split(lines(i), vbTab)
                    Dim valueCount As Integer = values.GetUpperBound(0)
                    ' A blank line, as left by a trailing CRLF, is skipped and does not move to
                    ' the next row.
                    If valueCount = 0 AndAlso values(0) = "" Then
                        'do nothing.
                    Else
                        For rowItems As Integer = 0 To valueCount
                            line = values(rowItems)
                            ' Read-only cells are not written; their value is skipped and the paste
                            ' moves on to the next column.
                            If Not Grid1(k, j).ReadOnly Then
                                If Grid1(k, j).GetType.Name <> "DataGridViewComboBoxCell" Then
                                    'Don't overwrite combobox cells, for now.
                                    Grid1(k, j).Value = line
                                End If
                            End If
                            k += 1
                            If k > Grid1.ColumnCount - 1 Then
                                Exit For
                            End If
                        Next
                        'if we've gone through all the pasted values, and we end up at a column that's not visible or the last column, get ready for the next row
                        j += 1
                        ' Paste stops at the last row; no rows are added.
                        If j > Grid1.Rows.Count - 1 Then
                            Exit For
                        Else
                            If Grid1.Rows(j).Visible = False Then
                                Dim NoNextVisibleRow As Boolean = False
                                For yyy As Integer = j To Grid1.Rows.Count - 1
                                    If Grid1.Rows(yyy).Visible Then
                                        j = yyy
                                        NoNextVisibleRow = True
                                        Exit For
                                    End If
                                Next
                                If Not NoNextVisibleRow Then
                                    Exit For
                                End If
                            End If
                            If j > Grid1.RowCount - 1 Then
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next i
        End If
    End Sub
    Private Sub optSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpecialMode.Click
        If Grid1.Columns(4).Visible Then
            Grid1.Columns(4).Visible = False
            ' The saved special-mode flag is toggled together with the column.
            Helpers.Config.SpecialMode = False
            lblSpecialMode.Visible = False
        Else
            Grid1.Columns(4).Visible = True
            Helpers.Config.SpecialMode = True
            lblSpecialMode.Visible = True
        End If
    End Sub
    Private Sub BasePressureChanged(ByVal sender As Object) Handles UnitConvertAtmPress.UnitsChanged, UnitConvertBasePress.UnitsChanged
        If sender Is UnitConvertAtmPress Then
            UnitConvertBasePress.DisplayUnit = UnitConvertAtmPress.DisplayUnit
        Else
            UnitConvertAtmPress.DisplayUnit = UnitConvertBasePress.DisplayUnit
        End If
    End Sub
#End Region

End Class
