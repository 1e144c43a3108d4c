Option Explicit On
Option Infer Off
Imports eRCM_Kernel.eRCM_KernelControl
Imports eRCM_Kernel.eRCM_KernelControl.database_functions
Imports System.Drawing.Printing

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Boolean flags start as False and Integers as 0, so each guard reads as off until
    ''' explicitly set.
    ''' </summary>
    Private _isLoading As Boolean
    Private _gridHeight As Integer
    Private _skipSavePrompt As Boolean
    Private _dataChanged As Boolean
    ''' <summary>
    ''' Nothing until created, so any use before assignment throws.
    ''' </summary>
    Private _mainResources As Compressor_Resources.frmCompressorResourcesMain
    ''' <summary>
    ''' Nothing until a path is assigned. String.IsNullOrEmpty, or a VB = "" comparison, covers
    ''' both Nothing and an empty path.
    ''' </summary>
    Private _reportText As String
    Private _fileTitle As String
    Private _clickedRow As Integer
    Private _isSettingRanges As Boolean
    ''' <summary>
    ''' Starts as Nothing. Concatenation with &amp; treats it as empty, but calling a member on
    ''' it before anything is assigned throws.
    ''' </summary>
    Private _accumulatedWarnings As String
    Private _escapePressed As Boolean
    ''' <summary>
    ''' Public and declared without WithEvents, so any caller can replace either kernel, and no
    ''' Handles clause can bind to their events.
    ''' </summary>
    Public FirstKernel As eRCM_Kernel.eRCM_KernelControl
    Public SecondKernel As eRCM_Kernel.eRCM_KernelControl
    Private _isPointLogging As Boolean
    ''' <summary>
    ''' Starts at 0. A Single division by it before it is assigned gives infinity or NaN rather
    ''' than an exception.
    ''' </summary>
    Private _modelMinSuction As Single
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents UnitConverter2 As UnitConversion.UnitConvert
    Friend WithEvents InfoLabel16 As Label
    Friend WithEvents InfoLabel15 As Label
    Friend WithEvents CompressorResourcesMenuItem As ToolStripMenuItem
    Friend WithEvents PrintJob As PrintDocument
    Friend WithEvents PrintPreview As PrintPreviewDialog
    Friend WithEvents PrintSetup As PrintDialog
    Friend WithEvents MetricUnitsMenuItem As ToolStripMenuItem
    Friend WithEvents CollapseGridButton As Button
    Friend WithEvents EnglishUnitsMenuItem As ToolStripMenuItem
    Friend WithEvents RecentFilesMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The recent-file list is capped by these nine fixed items; showing more entries needs
    ''' more declared items.
    ''' </summary>
    Friend WithEvents RecentFile1MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile2MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile3MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile4MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile5MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile6MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile7MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile8MenuItem As ToolStripMenuItem
    Friend WithEvents RecentFile9MenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileBrowser As OpenFileDialog
    Friend WithEvents RecentPlacesMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The recent-place list is likewise capped at these nine fixed items.
    ''' </summary>
    Friend WithEvents Place1MenuItem As ToolStripMenuItem
    Friend WithEvents Place2MenuItem As ToolStripMenuItem
    Friend WithEvents Place3MenuItem As ToolStripMenuItem
    Friend WithEvents Place4MenuItem As ToolStripMenuItem
    Friend WithEvents Place5MenuItem As ToolStripMenuItem
    Friend WithEvents Place6MenuItem As ToolStripMenuItem
    Friend WithEvents Place7MenuItem As ToolStripMenuItem
    Friend WithEvents Place8MenuItem As ToolStripMenuItem
    Friend WithEvents Place9MenuItem As ToolStripMenuItem
    Friend WithEvents Separator9 As ToolStripSeparator
    Friend WithEvents LanguageMenuItem As ToolStripMenuItem
    Friend WithEvents InfoLabel12 As Label
    Friend WithEvents SaveFileBrowser As SaveFileDialog
    Friend WithEvents AutoSetRangesButton As Button
    Friend WithEvents HoverHints As ToolTip
    Friend WithEvents UnitConverter23 As UnitConversion.UnitConvert
    Friend WithEvents ReportBox As TextBox
    Friend WithEvents GridContextMenu As ContextMenuStrip
    Friend WithEvents ResetRowMenuItem As ToolStripMenuItem
    Friend WithEvents CollapseGridMenuItem As ToolStripMenuItem
    Friend WithEvents CancelMenuItem As ToolStripMenuItem
    Friend WithEvents LicenseMenuItem As ToolStripMenuItem
    Friend WithEvents CopyMenuItem As ToolStripMenuItem
    Friend WithEvents UseMaxPressDiffCheck As CheckBox
    Friend WithEvents UpdateChecker As wyDay.Controls.AutomaticUpdater
    Friend WithEvents Separator10 As ToolStripSeparator
    Friend WithEvents DefineUnitsMenuItem As ToolStripMenuItem
    Friend WithEvents BaseConditionsLabel As Label
    Friend WithEvents BrowseFileMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A column's number in its name does not fix its display position. Columns 1, 3 and 4 are
    ''' check boxes and 5 is a drop-down list, so their cell values are not plain text.
    ''' </summary>
    Friend WithEvents GridColumn0 As DataGridViewTextBoxColumn
    Friend WithEvents GridColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents GridColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents GridColumn3 As DataGridViewCheckBoxColumn
    Friend WithEvents GridColumn4 As DataGridViewCheckBoxColumn
    Friend WithEvents GridColumn5 As DataGridViewComboBoxColumn
    Friend WithEvents GridColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents PressDiffUnitsLabel As Label
    Friend WithEvents BrowseTextFileButton As Button
    Friend WithEvents UseTextFilePointsCheck As CheckBox
    Friend WithEvents OpenTextFileBrowser As OpenFileDialog
    Friend WithEvents InfoLabel11 As Label
    Friend WithEvents LastVersionLabel As Label
End Class
