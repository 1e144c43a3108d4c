Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents UnitConvert2 As UnitConversion.UnitConvert
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents mnuCompRes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents mnuMetric As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCollapseGrid As System.Windows.Forms.Button
    Friend WithEvents mnuEnglishUnits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuRecentPlaces As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlaces9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdAutoSetRanges As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UnitConvert23 As UnitConversion.UnitConvert
    Friend WithEvents txtReport As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

End Class
