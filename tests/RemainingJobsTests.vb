Imports Evaluator
Imports System.Reflection

Public Class RemainingJobsTests

    ''' <summary>Starts the program in this thread (license and language preset) and hands the main form to body.</summary>
    Private Shared Sub WithMainForm(ByVal body As Action(Of MainForm), Optional ByVal language As String = "en-US")
        RunOnSta(Sub()
                     FreshRegistry(True, language)
                     AnswerMessage(New List(Of String)) ' the runner's own arguments reach OpenCommandLineFile
                     Dim main As MainForm = Evaluator.My.MyProject.Forms.MainForm
                     main.Show()
                     Try
                         body(main)
                     Finally
                         AnswerMessage(New List(Of String)) ' changes not saved: close anyway
                         If Not main.IsDisposed Then main.Close()
                     End Try
                 End Sub)
    End Sub

    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>A mouse click on a cell as the grid gets it (row -1: the column header).</summary>
    Private Shared Sub ClickCell(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        Dim r As Drawing.Rectangle = grid.GetCellDisplayRectangle(column, row, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        For Each m As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            Raise(grid, m, e)
        Next
    End Sub

    ''' <summary>Keys typed into the cell being edited: what the key filter lets through is added.</summary>
    Private Shared Function TypeInto(ByVal grid As DataGridView, ByVal keys As String) As String
        Assert.True(grid.BeginEdit(True))
        For Each c As Char In keys
            Dim e As New KeyPressEventArgs(c)
            Raise(grid.EditingControl, "OnKeyPress", e)
            If e.KeyChar <> ChrW(0) Then grid.EditingControl.Text &= e.KeyChar
        Next
        Return grid.EditingControl.Text
    End Function

    ''' <summary>Answers the next message box with the button named, keeping what it said.</summary>
    Private Shared Sub Answer(ByVal button As String, ByVal said As List(Of String))
        WhenShown(Of Form)(Sub(f)
                               said.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                               f.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
                           End Sub, "MessageBoxForm")
    End Sub

    <Fact>
    Public Sub TickingUnlocksMinimumPsAndLoadStepCellsAndTheValueIsClamped()
        WithMainForm(Sub(main)
                         Dim g As DataGridView = main.Grid1
                         ClickCell(g, 2, 3)
                         Assert.False(g.BeginEdit(True))
                         ClickCell(g, 1, 3)
                         ClickCell(g, 2, 3)
                         Assert.Equal("7000.5", TypeInto(g, "7000.5"))
                         g.EndEdit()
                         Assert.Equal(5000, CInt(g(2, 3).Value))
                         Assert.True(Helpers.Config.Enabled(4))
                         Assert.Equal(5000.0F, Helpers.Config.Weights(4))
                         ClickCell(g, 4, 3)
                         ClickCell(g, 5, 3)
                         Assert.True(g.BeginEdit(True))
                         Assert.IsType(Of DataGridViewComboBoxEditingControl)(g.EditingControl)
                     End Sub)
    End Sub

    <Fact>
    Public Sub KeyFilterTakesDigitsAndOneSeparatorAndNegativeValuesBecomeZero()
        WithMainForm(Sub(main)
                         Dim g As DataGridView = main.Grid1
                         Dim dot As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                         ClickCell(g, 1, 0)
                         ClickCell(g, 2, 0)
                         Assert.Equal("12" & dot & "57", TypeInto(g, "1n2" & dot & "x5" & dot & "7"))
                         g.EditingControl.Text = "-20" ' pasted
                         g.EndEdit()
                         Assert.Equal(0, CInt(g(2, 0).Value))
                         Assert.Equal(0.0F, Helpers.Config.Weights(1))
                         ClickCell(g, 0, 0)
                         Assert.Equal("Model 1n.", TypeInto(g, "n."))
                     End Sub)
    End Sub

    <Fact>
    Public Sub AltUpAndAltDownMoveARowWithItsStoredSettingsAndLock()
        WithMainForm(Sub(main)
                         Dim g As DataGridView = main.Grid1
                         ClickCell(g, 1, 4)
                         ClickCell(g, 2, 4)
                         TypeInto(g, "250")
                         g.EndEdit()
                         Helpers.Config.Tokens(5).Delimiters = "five.rvf".ToCharArray()
                         Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Up Or Keys.Alt))
                         Assert.Equal("Model 5", g(0, 3).Value)
                         Assert.Equal("Model 4", g(0, 4).Value)
                         Assert.True(Helpers.Config.Enabled(4) AndAlso Not Helpers.Config.Enabled(5))
                         Assert.Equal(250.0F, Helpers.Config.Weights(4))
                         Assert.Equal("five.rvf", New String(Helpers.Config.Tokens(4).Delimiters))
                         Assert.False(g(2, 3).ReadOnly)
                         Assert.True(g(2, 4).ReadOnly)
                         ' a row whose minimum-Ps cell was cleared moves too; its stored value stays
                         g.CurrentCell = g(2, 3)
                         Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                         Assert.Equal("", g(2, 3).Value)
                         Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Down Or Keys.Alt))
                         Assert.Equal("Model 5", g(0, 4).Value)
                         Assert.Equal(250.0F, Helpers.Config.Weights(5))
                         Assert.Equal("five.rvf", New String(Helpers.Config.Tokens(5).Delimiters))
                         Assert.False(g(2, 4).ReadOnly)
                     End Sub)
    End Sub

    <Fact>
    Public Sub DeleteClearsTextCellsOnlyAndResetRowRestoresTheDefaults()
        WithMainForm(Sub(main)
                         Dim g As DataGridView = main.Grid1
                         ClickCell(g, 1, 2)
                         ClickCell(g, 0, 2)
                         Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Back))
                         Assert.Equal("", g(0, 2).Value)
                         g.CurrentCell = g(1, 2)
                         Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                         Assert.Equal(True, g(1, 2).Value)
                         main.mnuResetRow.PerformClick()
                         Assert.Equal("Model 3", g(0, 2).Value)
                         Assert.Equal(False, g(1, 2).Value)
                         Assert.False(Helpers.Config.Enabled(3))
                         Assert.True(g(2, 2).ReadOnly)
                         Assert.Equal(-1, Helpers.Config.Counts(3))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ClickingTheGridEnlargesItUntilCollapsed()
        WithMainForm(Sub(main)
                         Dim g As DataGridView = main.Grid1
                         Dim small As Integer = g.Height
                         Dim collapse As New List(Of Action) From {
                             Sub() main.cmdCollapseGrid.PerformClick(),
                             Sub() main.mnuCollapseGrid.PerformClick(),
                             Sub() Raise(g, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, g.GetCellDisplayRectangle(0, -1, False).X + 5, 5, 0)),
                             Sub() Raise(g, "OnLeave", EventArgs.Empty)}
                         For Each collapseIt As Action In collapse
                             ClickCell(g, 0, 1)
                             Assert.Equal(small + main.txtReport.Height, g.Height)
                             Assert.True(main.cmdCollapseGrid.Visible)
                             ClickCell(g, 0, 2)
                             Assert.Equal(small + main.txtReport.Height, g.Height)
                             collapseIt()
                             Assert.Equal(small, g.Height)
                             Assert.False(main.cmdCollapseGrid.Visible)
                         Next
                         main.ContextMenuStrip1.Show(main, 10, 10)
                         main.mnuCancel.PerformClick()
                         Assert.False(main.ContextMenuStrip1.Visible)
                     End Sub)
    End Sub
End Class
