' Declares the main form's menu items, grid columns, labels and updater as WithEvents fields,
' which lets Handles clauses bind events to them. It also turns a double-click on the mnu control
' into the grid-collapse action by forwarding the event to CollapseGridOnMouseClick. No grid logic
' of its own lives here.
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuResetRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCollapseGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomaticUpdater1 As wyDay.Controls.AutomaticUpdater
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDefineUnits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBrowseFile As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The column types fix which cells can be edited how: columns 1, 3 and 4 hold check boxes,
    ''' column 5 holds a drop-down list, and the rest hold text.
    ''' </summary>
    Friend WithEvents Col0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Col2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Col4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Col5 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Col6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblPressDiffUnits As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblLastVersion As System.Windows.Forms.Label

    Private Sub CollapseGridOnMenuDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu.DoubleClick
        ' The event arrives typed as EventArgs, so CType must cast it to MouseEventArgs for the
        ' mouse-click handler, and the cast throws InvalidCastException if the runtime object is
        ' not a MouseEventArgs.
        CollapseGridOnMouseClick(sender, CType(e, System.Windows.Forms.MouseEventArgs))
    End Sub
End Class
