Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnu = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenLegacy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveFileAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentPlaces = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlaces9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewCurrenteRCMFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefineUnits = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSetRanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMetric = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnglishUnits = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompRes = New System.Windows.Forms.ToolStripMenuItem()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Col0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Col6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.mnuResetRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCollapseGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbRanges = New System.Windows.Forms.GroupBox()
        Me.lblPressDiffUnits = New System.Windows.Forms.Label()
        Me.lblBaseConditions = New System.Windows.Forms.Label()
        Me.chkUseMaxPressDiff = New System.Windows.Forms.CheckBox()
        Me.UnitConvert23 = New UnitConversion.UnitConvert()
        Me.cmdAutoSetRanges = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UnitConvert22 = New UnitConversion.UnitConvert()
        Me.UnitConvert21 = New UnitConversion.UnitConvert()
        Me.UnitConvert20 = New UnitConversion.UnitConvert()
        Me.UnitConvert19 = New UnitConversion.UnitConvert()
        Me.UnitConvert18 = New UnitConversion.UnitConvert()
        Me.UnitConvert17 = New UnitConversion.UnitConvert()
        Me.UnitConvert16 = New UnitConversion.UnitConvert()
        Me.UnitConvert15 = New UnitConversion.UnitConvert()
        Me.UnitConvert14 = New UnitConversion.UnitConvert()
        Me.UnitConvert13 = New UnitConversion.UnitConvert()
        Me.UnitConvert12 = New UnitConversion.UnitConvert()
        Me.UnitConvert11 = New UnitConversion.UnitConvert()
        Me.UnitConvert10 = New UnitConversion.UnitConvert()
        Me.UnitConvert9 = New UnitConversion.UnitConvert()
        Me.UnitConvert8 = New UnitConversion.UnitConvert()
        Me.UnitConvert7 = New UnitConversion.UnitConvert()
        Me.UnitConvert6 = New UnitConversion.UnitConvert()
        Me.UnitConvert5 = New UnitConversion.UnitConvert()
        Me.UnitConvert4 = New UnitConversion.UnitConvert()
        Me.UnitConvert3 = New UnitConversion.UnitConvert()
        Me.UnitConvert2 = New UnitConversion.UnitConvert()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.UnitConvert1 = New UnitConversion.UnitConvert()
        Me.UnitConvert0 = New UnitConversion.UnitConvert()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label0 = New System.Windows.Forms.Label()
        Me.gbInstructions = New System.Windows.Forms.GroupBox()
        Me.txtInstructions = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.cmdEvaluate = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.cmdCollapseGrid = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.chkUseTextFilePoints = New System.Windows.Forms.CheckBox()
        Me.cmdBrowseTextFile = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblLastVersion = New System.Windows.Forms.Label()
        Me.txtReport = New System.Windows.Forms.TextBox()
        Me.AutomaticUpdater1 = New wyDay.Controls.AutomaticUpdater()
        Me.mnuBrowseFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenTextFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.mnu.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.gbRanges.SuspendLayout()
        Me.gbInstructions.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutomaticUpdater1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnu
        '
        resources.ApplyResources(Me.mnu, "mnu")
        Me.mnu.BackColor = System.Drawing.Color.White
        Me.mnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuHelp, Me.mnuCompRes})
        Me.mnu.Name = "mnu"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewFile, Me.ToolStripSeparator1, Me.mnuOpenFile, Me.mnuOpenLegacy, Me.ToolStripSeparator2, Me.mnuSaveFile, Me.mnuSaveFileAs, Me.ToolStripSeparator3, Me.mnuCopy, Me.mnuPrint, Me.mnuRecentFiles, Me.mnuRecentPlaces, Me.ToolStripSeparator4, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuNewFile
        '
        Me.mnuNewFile.Image = AppResources.new_file_icon
        Me.mnuNewFile.Name = "mnuNewFile"
        resources.ApplyResources(Me.mnuNewFile, "mnuNewFile")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Image = AppResources.Load
        resources.ApplyResources(Me.mnuOpenFile, "mnuOpenFile")
        Me.mnuOpenFile.Name = "mnuOpenFile"
        '
        'mnuOpenLegacy
        '
        Me.mnuOpenLegacy.Name = "mnuOpenLegacy"
        resources.ApplyResources(Me.mnuOpenLegacy, "mnuOpenLegacy")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'mnuSaveFile
        '
        Me.mnuSaveFile.Image = AppResources.Save
        resources.ApplyResources(Me.mnuSaveFile, "mnuSaveFile")
        Me.mnuSaveFile.Name = "mnuSaveFile"
        '
        'mnuSaveFileAs
        '
        Me.mnuSaveFileAs.Image = AppResources.Save_As
        resources.ApplyResources(Me.mnuSaveFileAs, "mnuSaveFileAs")
        Me.mnuSaveFileAs.Name = "mnuSaveFileAs"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = AppResources.Clipboard
        resources.ApplyResources(Me.mnuCopy, "mnuCopy")
        Me.mnuCopy.Name = "mnuCopy"
        '
        'mnuPrint
        '
        Me.mnuPrint.Image = AppResources.Print
        resources.ApplyResources(Me.mnuPrint, "mnuPrint")
        Me.mnuPrint.Name = "mnuPrint"
        '
        'mnuRecentFiles
        '
        Me.mnuRecentFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecent1, Me.mnuRecent2, Me.mnuRecent3, Me.mnuRecent4, Me.mnuRecent5, Me.mnuRecent6, Me.mnuRecent7, Me.mnuRecent8, Me.mnuRecent9})
        resources.ApplyResources(Me.mnuRecentFiles, "mnuRecentFiles")
        Me.mnuRecentFiles.Name = "mnuRecentFiles"
        '
        'mnuRecent1
        '
        Me.mnuRecent1.Name = "mnuRecent1"
        resources.ApplyResources(Me.mnuRecent1, "mnuRecent1")
        '
        'mnuRecent2
        '
        Me.mnuRecent2.Name = "mnuRecent2"
        resources.ApplyResources(Me.mnuRecent2, "mnuRecent2")
        '
        'mnuRecent3
        '
        Me.mnuRecent3.Name = "mnuRecent3"
        resources.ApplyResources(Me.mnuRecent3, "mnuRecent3")
        '
        'mnuRecent4
        '
        Me.mnuRecent4.Name = "mnuRecent4"
        resources.ApplyResources(Me.mnuRecent4, "mnuRecent4")
        '
        'mnuRecent5
        '
        Me.mnuRecent5.Name = "mnuRecent5"
        resources.ApplyResources(Me.mnuRecent5, "mnuRecent5")
        '
        'mnuRecent6
        '
        Me.mnuRecent6.Name = "mnuRecent6"
        resources.ApplyResources(Me.mnuRecent6, "mnuRecent6")
        '
        'mnuRecent7
        '
        Me.mnuRecent7.Name = "mnuRecent7"
        resources.ApplyResources(Me.mnuRecent7, "mnuRecent7")
        '
        'mnuRecent8
        '
        Me.mnuRecent8.Name = "mnuRecent8"
        resources.ApplyResources(Me.mnuRecent8, "mnuRecent8")
        '
        'mnuRecent9
        '
        Me.mnuRecent9.Name = "mnuRecent9"
        resources.ApplyResources(Me.mnuRecent9, "mnuRecent9")
        '
        'mnuRecentPlaces
        '
        Me.mnuRecentPlaces.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPlaces1, Me.mnuPlaces2, Me.mnuPlaces3, Me.mnuPlaces4, Me.mnuPlaces5, Me.mnuPlaces6, Me.mnuPlaces7, Me.mnuPlaces8, Me.mnuPlaces9})
        Me.mnuRecentPlaces.Name = "mnuRecentPlaces"
        resources.ApplyResources(Me.mnuRecentPlaces, "mnuRecentPlaces")
        '
        'mnuPlaces1
        '
        Me.mnuPlaces1.Name = "mnuPlaces1"
        resources.ApplyResources(Me.mnuPlaces1, "mnuPlaces1")
        '
        'mnuPlaces2
        '
        Me.mnuPlaces2.Name = "mnuPlaces2"
        resources.ApplyResources(Me.mnuPlaces2, "mnuPlaces2")
        '
        'mnuPlaces3
        '
        Me.mnuPlaces3.Name = "mnuPlaces3"
        resources.ApplyResources(Me.mnuPlaces3, "mnuPlaces3")
        '
        'mnuPlaces4
        '
        Me.mnuPlaces4.Name = "mnuPlaces4"
        resources.ApplyResources(Me.mnuPlaces4, "mnuPlaces4")
        '
        'mnuPlaces5
        '
        Me.mnuPlaces5.Name = "mnuPlaces5"
        resources.ApplyResources(Me.mnuPlaces5, "mnuPlaces5")
        '
        'mnuPlaces6
        '
        Me.mnuPlaces6.Name = "mnuPlaces6"
        resources.ApplyResources(Me.mnuPlaces6, "mnuPlaces6")
        '
        'mnuPlaces7
        '
        Me.mnuPlaces7.Name = "mnuPlaces7"
        resources.ApplyResources(Me.mnuPlaces7, "mnuPlaces7")
        '
        'mnuPlaces8
        '
        Me.mnuPlaces8.Name = "mnuPlaces8"
        resources.ApplyResources(Me.mnuPlaces8, "mnuPlaces8")
        '
        'mnuPlaces9
        '
        Me.mnuPlaces9.Name = "mnuPlaces9"
        resources.ApplyResources(Me.mnuPlaces9, "mnuPlaces9")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuExit
        '
        Me.mnuExit.Image = AppResources.Close
        resources.ApplyResources(Me.mnuExit, "mnuExit")
        Me.mnuExit.Name = "mnuExit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewCurrenteRCMFile, Me.ToolStripSeparator10, Me.mnuDefineUnits, Me.ToolStripSeparator5, Me.mnuSetRanges, Me.ToolStripSeparator6, Me.mnuMetric, Me.mnuEnglishUnits, Me.ToolStripSeparator9, Me.mnuLanguage})
        Me.mnuOptions.Name = "mnuOptions"
        resources.ApplyResources(Me.mnuOptions, "mnuOptions")
        '
        'mnuViewCurrenteRCMFile
        '
        Me.mnuViewCurrenteRCMFile.Name = "mnuViewCurrenteRCMFile"
        resources.ApplyResources(Me.mnuViewCurrenteRCMFile, "mnuViewCurrenteRCMFile")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'mnuDefineUnits
        '
        Me.mnuDefineUnits.Name = "mnuDefineUnits"
        resources.ApplyResources(Me.mnuDefineUnits, "mnuDefineUnits")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'mnuSetRanges
        '
        Me.mnuSetRanges.Name = "mnuSetRanges"
        resources.ApplyResources(Me.mnuSetRanges, "mnuSetRanges")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'mnuMetric
        '
        Me.mnuMetric.CheckOnClick = True
        Me.mnuMetric.Name = "mnuMetric"
        resources.ApplyResources(Me.mnuMetric, "mnuMetric")
        '
        'mnuEnglishUnits
        '
        Me.mnuEnglishUnits.Checked = True
        Me.mnuEnglishUnits.CheckOnClick = True
        Me.mnuEnglishUnits.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuEnglishUnits.Name = "mnuEnglishUnits"
        resources.ApplyResources(Me.mnuEnglishUnits, "mnuEnglishUnits")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'mnuLanguage
        '
        Me.mnuLanguage.Name = "mnuLanguage"
        resources.ApplyResources(Me.mnuLanguage, "mnuLanguage")
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUpdates, Me.ToolStripSeparator7, Me.mnuContents, Me.ToolStripSeparator8, Me.mnuLicense, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'mnuUpdates
        '
        Me.mnuUpdates.Name = "mnuUpdates"
        resources.ApplyResources(Me.mnuUpdates, "mnuUpdates")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'mnuContents
        '
        Me.mnuContents.Name = "mnuContents"
        resources.ApplyResources(Me.mnuContents, "mnuContents")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'mnuLicense
        '
        Me.mnuLicense.Name = "mnuLicense"
        resources.ApplyResources(Me.mnuLicense, "mnuLicense")
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        resources.ApplyResources(Me.mnuAbout, "mnuAbout")
        '
        'mnuCompRes
        '
        Me.mnuCompRes.Name = "mnuCompRes"
        resources.ApplyResources(Me.mnuCompRes, "mnuCompRes")
        '
        'Grid1
        '
        Me.Grid1.AllowDrop = True
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.AllowUserToResizeRows = False
        Me.Grid1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Grid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col0, Me.Col1, Me.Col2, Me.Col3, Me.Col4, Me.Col5, Me.Col6})
        Me.Grid1.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Grid1.EnableHeadersVisualStyles = False
        resources.ApplyResources(Me.Grid1, "Grid1")
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.RowHeadersVisible = False
        Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'Col0
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Col0.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.Col0, "Col0")
        Me.Col0.Name = "Col0"
        Me.Col0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col1
        '
        resources.ApplyResources(Me.Col1, "Col1")
        Me.Col1.Name = "Col1"
        Me.Col1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Col2
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Col2.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Col2, "Col2")
        Me.Col2.Name = "Col2"
        Me.Col2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Col3
        '
        resources.ApplyResources(Me.Col3, "Col3")
        Me.Col3.Name = "Col3"
        Me.Col3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Col4
        '
        resources.ApplyResources(Me.Col4, "Col4")
        Me.Col4.Name = "Col4"
        Me.Col4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Col5
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Format = "N0"
        Me.Col5.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Col5, "Col5")
        Me.Col5.Name = "Col5"
        Me.Col5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Col6
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Col6.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.Col6, "Col6")
        Me.Col6.Name = "Col6"
        Me.Col6.ReadOnly = True
        Me.Col6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuResetRow, Me.mnuCollapseGrid, Me.mnuCancel})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'mnuResetRow
        '
        Me.mnuResetRow.Name = "mnuResetRow"
        resources.ApplyResources(Me.mnuResetRow, "mnuResetRow")
        '
        'mnuCollapseGrid
        '
        Me.mnuCollapseGrid.Name = "mnuCollapseGrid"
        resources.ApplyResources(Me.mnuCollapseGrid, "mnuCollapseGrid")
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        resources.ApplyResources(Me.mnuCancel, "mnuCancel")
        '
        'gbRanges
        '
        Me.gbRanges.BackColor = System.Drawing.Color.Lavender
        Me.gbRanges.Controls.Add(Me.lblPressDiffUnits)
        Me.gbRanges.Controls.Add(Me.lblBaseConditions)
        Me.gbRanges.Controls.Add(Me.chkUseMaxPressDiff)
        Me.gbRanges.Controls.Add(Me.UnitConvert23)
        Me.gbRanges.Controls.Add(Me.cmdAutoSetRanges)
        Me.gbRanges.Controls.Add(Me.Label12)
        Me.gbRanges.Controls.Add(Me.UnitConvert22)
        Me.gbRanges.Controls.Add(Me.UnitConvert21)
        Me.gbRanges.Controls.Add(Me.UnitConvert20)
        Me.gbRanges.Controls.Add(Me.UnitConvert19)
        Me.gbRanges.Controls.Add(Me.UnitConvert18)
        Me.gbRanges.Controls.Add(Me.UnitConvert17)
        Me.gbRanges.Controls.Add(Me.UnitConvert16)
        Me.gbRanges.Controls.Add(Me.UnitConvert15)
        Me.gbRanges.Controls.Add(Me.UnitConvert14)
        Me.gbRanges.Controls.Add(Me.UnitConvert13)
        Me.gbRanges.Controls.Add(Me.UnitConvert12)
        Me.gbRanges.Controls.Add(Me.UnitConvert11)
        Me.gbRanges.Controls.Add(Me.UnitConvert10)
        Me.gbRanges.Controls.Add(Me.UnitConvert9)
        Me.gbRanges.Controls.Add(Me.UnitConvert8)
        Me.gbRanges.Controls.Add(Me.UnitConvert7)
        Me.gbRanges.Controls.Add(Me.UnitConvert6)
        Me.gbRanges.Controls.Add(Me.UnitConvert5)
        Me.gbRanges.Controls.Add(Me.UnitConvert4)
        Me.gbRanges.Controls.Add(Me.UnitConvert3)
        Me.gbRanges.Controls.Add(Me.UnitConvert2)
        Me.gbRanges.Controls.Add(Me.Label16)
        Me.gbRanges.Controls.Add(Me.Label15)
        Me.gbRanges.Controls.Add(Me.UnitConvert1)
        Me.gbRanges.Controls.Add(Me.UnitConvert0)
        Me.gbRanges.Controls.Add(Me.Label10)
        Me.gbRanges.Controls.Add(Me.Label9)
        Me.gbRanges.Controls.Add(Me.Label8)
        Me.gbRanges.Controls.Add(Me.Label7)
        Me.gbRanges.Controls.Add(Me.Label6)
        Me.gbRanges.Controls.Add(Me.Label5)
        Me.gbRanges.Controls.Add(Me.Label4)
        Me.gbRanges.Controls.Add(Me.Label3)
        Me.gbRanges.Controls.Add(Me.Label2)
        Me.gbRanges.Controls.Add(Me.Label1)
        Me.gbRanges.Controls.Add(Me.Label0)
        resources.ApplyResources(Me.gbRanges, "gbRanges")
        Me.gbRanges.ForeColor = System.Drawing.Color.Firebrick
        Me.gbRanges.Name = "gbRanges"
        Me.gbRanges.TabStop = False
        '
        'lblPressDiffUnits
        '
        resources.ApplyResources(Me.lblPressDiffUnits, "lblPressDiffUnits")
        Me.lblPressDiffUnits.ForeColor = System.Drawing.Color.Black
        Me.lblPressDiffUnits.Name = "lblPressDiffUnits"
        '
        'lblBaseConditions
        '
        Me.lblBaseConditions.BackColor = System.Drawing.Color.Firebrick
        Me.lblBaseConditions.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblBaseConditions, "lblBaseConditions")
        Me.lblBaseConditions.ForeColor = System.Drawing.Color.White
        Me.lblBaseConditions.Name = "lblBaseConditions"
        Me.ToolTip1.SetToolTip(Me.lblBaseConditions, resources.GetString("lblBaseConditions.ToolTip"))
        '
        'chkUseMaxPressDiff
        '
        resources.ApplyResources(Me.chkUseMaxPressDiff, "chkUseMaxPressDiff")
        Me.chkUseMaxPressDiff.ForeColor = System.Drawing.Color.Blue
        Me.chkUseMaxPressDiff.Name = "chkUseMaxPressDiff"
        Me.chkUseMaxPressDiff.UseVisualStyleBackColor = True
        '
        'UnitConvert23
        '
        Me.UnitConvert23.ActualText = "-99999"
        Me.UnitConvert23.AtmPressure = 14.696!
        Me.UnitConvert23.AutoAdjustMinMax = False
        Me.UnitConvert23.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert23.BasePressurePSIA = 14.696!
        Me.UnitConvert23.BaseTemperatureR = 519.67!
        Me.UnitConvert23.BaseZ = 0.9971!
        Me.UnitConvert23.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert23.Density_g_cm3 = 1.0!
        Me.UnitConvert23.DisplayUnit = "in"
        Me.UnitConvert23.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert23.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert23, "UnitConvert23")
        Me.UnitConvert23.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert23.FormatNumber = Nothing
        Me.UnitConvert23.HideRightSide = False
        Me.UnitConvert23.HideSlider = False
        Me.UnitConvert23.HideTooltipOnTextbox = False
        Me.UnitConvert23.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert23.LockText = False
        Me.UnitConvert23.LockUnits = False
        Me.UnitConvert23.Max = 99999.0!
        Me.UnitConvert23.Min = -99999.0!
        Me.UnitConvert23.MoleWeight = 16.94745!
        Me.UnitConvert23.Name = "UnitConvert23"
        Me.UnitConvert23.Redraw = True
        Me.UnitConvert23.ReturnUnit = "in"
        Me.UnitConvert23.ReturnValue = -99999.0!
        Me.UnitConvert23.ScrollBarLargeChange = 100
        Me.UnitConvert23.ScrollBarMax = 10099
        Me.UnitConvert23.ScrollBarMin = 0
        Me.UnitConvert23.ScrollBarSmallChange = 10
        Me.UnitConvert23.ShowOnlyUnits = True
        Me.UnitConvert23.SpecificGravity = 0.585!
        Me.UnitConvert23.SuppressMsgs = True
        Me.UnitConvert23.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert23.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert23.TextBoxWidth = CType(0, Long)
        Me.UnitConvert23.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert23.TurnsPerInch = 8.0!
        Me.UnitConvert23.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert23.UnitsForeColor = System.Drawing.Color.Black
        '
        'cmdAutoSetRanges
        '
        Me.cmdAutoSetRanges.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        resources.ApplyResources(Me.cmdAutoSetRanges, "cmdAutoSetRanges")
        Me.cmdAutoSetRanges.ForeColor = System.Drawing.Color.Black
        Me.cmdAutoSetRanges.Name = "cmdAutoSetRanges"
        Me.ToolTip1.SetToolTip(Me.cmdAutoSetRanges, resources.GetString("cmdAutoSetRanges.ToolTip"))
        Me.cmdAutoSetRanges.UseVisualStyleBackColor = False
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Name = "Label12"
        '
        'UnitConvert22
        '
        Me.UnitConvert22.ActualText = "-99999"
        Me.UnitConvert22.AtmPressure = 14.696!
        Me.UnitConvert22.AutoAdjustMinMax = False
        Me.UnitConvert22.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert22.BasePressurePSIA = 14.696!
        Me.UnitConvert22.BaseTemperatureR = 519.67!
        Me.UnitConvert22.BaseZ = 0.9971!
        Me.UnitConvert22.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert22.Density_g_cm3 = 1.0!
        Me.UnitConvert22.DisplayUnit = "in"
        Me.UnitConvert22.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert22.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert22, "UnitConvert22")
        Me.UnitConvert22.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert22.FormatNumber = Nothing
        Me.UnitConvert22.HideRightSide = True
        Me.UnitConvert22.HideSlider = True
        Me.UnitConvert22.HideTooltipOnTextbox = True
        Me.UnitConvert22.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert22.LockText = True
        Me.UnitConvert22.LockUnits = False
        Me.UnitConvert22.Max = 99999.0!
        Me.UnitConvert22.Min = -99999.0!
        Me.UnitConvert22.MoleWeight = 16.94745!
        Me.UnitConvert22.Name = "UnitConvert22"
        Me.UnitConvert22.Redraw = True
        Me.UnitConvert22.ReturnUnit = "in"
        Me.UnitConvert22.ReturnValue = -99999.0!
        Me.UnitConvert22.ScrollBarLargeChange = 100
        Me.UnitConvert22.ScrollBarMax = 10099
        Me.UnitConvert22.ScrollBarMin = 0
        Me.UnitConvert22.ScrollBarSmallChange = 10
        Me.UnitConvert22.ShowOnlyUnits = False
        Me.UnitConvert22.SpecificGravity = 0.585!
        Me.UnitConvert22.SuppressMsgs = True
        Me.UnitConvert22.TextBackColor = System.Drawing.Color.Gainsboro
        Me.UnitConvert22.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert22.TextBoxWidth = CType(0, Long)
        Me.UnitConvert22.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert22.TurnsPerInch = 8.0!
        Me.UnitConvert22.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert22.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert21
        '
        Me.UnitConvert21.ActualText = "-99999"
        Me.UnitConvert21.AtmPressure = 14.696!
        Me.UnitConvert21.AutoAdjustMinMax = False
        Me.UnitConvert21.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert21.BasePressurePSIA = 14.696!
        Me.UnitConvert21.BaseTemperatureR = 519.67!
        Me.UnitConvert21.BaseZ = 0.9971!
        Me.UnitConvert21.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert21.Density_g_cm3 = 1.0!
        Me.UnitConvert21.DisplayUnit = "in"
        Me.UnitConvert21.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert21.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert21, "UnitConvert21")
        Me.UnitConvert21.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert21.FormatNumber = Nothing
        Me.UnitConvert21.HideRightSide = False
        Me.UnitConvert21.HideSlider = True
        Me.UnitConvert21.HideTooltipOnTextbox = False
        Me.UnitConvert21.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert21.LockText = False
        Me.UnitConvert21.LockUnits = False
        Me.UnitConvert21.Max = 99999.0!
        Me.UnitConvert21.Min = -99999.0!
        Me.UnitConvert21.MoleWeight = 16.94745!
        Me.UnitConvert21.Name = "UnitConvert21"
        Me.UnitConvert21.Redraw = True
        Me.UnitConvert21.ReturnUnit = "in"
        Me.UnitConvert21.ReturnValue = -99999.0!
        Me.UnitConvert21.ScrollBarLargeChange = 100
        Me.UnitConvert21.ScrollBarMax = 10099
        Me.UnitConvert21.ScrollBarMin = 0
        Me.UnitConvert21.ScrollBarSmallChange = 10
        Me.UnitConvert21.ShowOnlyUnits = False
        Me.UnitConvert21.SpecificGravity = 0.585!
        Me.UnitConvert21.SuppressMsgs = True
        Me.UnitConvert21.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert21.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert21.TextBoxWidth = CType(71, Long)
        Me.UnitConvert21.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert21.TurnsPerInch = 8.0!
        Me.UnitConvert21.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert21.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert20
        '
        Me.UnitConvert20.ActualText = "-99999"
        Me.UnitConvert20.AtmPressure = 14.696!
        Me.UnitConvert20.AutoAdjustMinMax = False
        Me.UnitConvert20.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert20.BasePressurePSIA = 14.696!
        Me.UnitConvert20.BaseTemperatureR = 519.67!
        Me.UnitConvert20.BaseZ = 0.9971!
        Me.UnitConvert20.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert20.Density_g_cm3 = 1.0!
        Me.UnitConvert20.DisplayUnit = "in"
        Me.UnitConvert20.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert20.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert20, "UnitConvert20")
        Me.UnitConvert20.FormatNumber = Nothing
        Me.UnitConvert20.HideRightSide = True
        Me.UnitConvert20.HideSlider = True
        Me.UnitConvert20.HideTooltipOnTextbox = False
        Me.UnitConvert20.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert20.LockText = False
        Me.UnitConvert20.LockUnits = False
        Me.UnitConvert20.Max = 99999.0!
        Me.UnitConvert20.Min = -99999.0!
        Me.UnitConvert20.MoleWeight = 16.94745!
        Me.UnitConvert20.Name = "UnitConvert20"
        Me.UnitConvert20.Redraw = True
        Me.UnitConvert20.ReturnUnit = "in"
        Me.UnitConvert20.ReturnValue = -99999.0!
        Me.UnitConvert20.ScrollBarLargeChange = 100
        Me.UnitConvert20.ScrollBarMax = 10099
        Me.UnitConvert20.ScrollBarMin = 0
        Me.UnitConvert20.ScrollBarSmallChange = 10
        Me.UnitConvert20.ShowOnlyUnits = False
        Me.UnitConvert20.SpecificGravity = 0.585!
        Me.UnitConvert20.SuppressMsgs = True
        Me.UnitConvert20.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert20.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert20.TextBoxWidth = CType(0, Long)
        Me.UnitConvert20.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert20.TurnsPerInch = 8.0!
        Me.UnitConvert20.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert20.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert19
        '
        Me.UnitConvert19.ActualText = "-99999"
        Me.UnitConvert19.AtmPressure = 14.696!
        Me.UnitConvert19.AutoAdjustMinMax = False
        Me.UnitConvert19.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert19.BasePressurePSIA = 14.696!
        Me.UnitConvert19.BaseTemperatureR = 519.67!
        Me.UnitConvert19.BaseZ = 0.9971!
        Me.UnitConvert19.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert19.Density_g_cm3 = 1.0!
        Me.UnitConvert19.DisplayUnit = "in"
        Me.UnitConvert19.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert19.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert19, "UnitConvert19")
        Me.UnitConvert19.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert19.FormatNumber = Nothing
        Me.UnitConvert19.HideRightSide = False
        Me.UnitConvert19.HideSlider = True
        Me.UnitConvert19.HideTooltipOnTextbox = False
        Me.UnitConvert19.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert19.LockText = False
        Me.UnitConvert19.LockUnits = False
        Me.UnitConvert19.Max = 99999.0!
        Me.UnitConvert19.Min = -99999.0!
        Me.UnitConvert19.MoleWeight = 16.94745!
        Me.UnitConvert19.Name = "UnitConvert19"
        Me.UnitConvert19.Redraw = True
        Me.UnitConvert19.ReturnUnit = "in"
        Me.UnitConvert19.ReturnValue = -99999.0!
        Me.UnitConvert19.ScrollBarLargeChange = 100
        Me.UnitConvert19.ScrollBarMax = 10099
        Me.UnitConvert19.ScrollBarMin = 0
        Me.UnitConvert19.ScrollBarSmallChange = 10
        Me.UnitConvert19.ShowOnlyUnits = False
        Me.UnitConvert19.SpecificGravity = 0.585!
        Me.UnitConvert19.SuppressMsgs = True
        Me.UnitConvert19.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert19.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert19.TextBoxWidth = CType(71, Long)
        Me.UnitConvert19.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert19.TurnsPerInch = 8.0!
        Me.UnitConvert19.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert19.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert18
        '
        Me.UnitConvert18.ActualText = "-99999"
        Me.UnitConvert18.AtmPressure = 14.696!
        Me.UnitConvert18.AutoAdjustMinMax = False
        Me.UnitConvert18.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert18.BasePressurePSIA = 14.696!
        Me.UnitConvert18.BaseTemperatureR = 519.67!
        Me.UnitConvert18.BaseZ = 0.9971!
        Me.UnitConvert18.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert18.Density_g_cm3 = 1.0!
        Me.UnitConvert18.DisplayUnit = "in"
        Me.UnitConvert18.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert18.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert18, "UnitConvert18")
        Me.UnitConvert18.FormatNumber = Nothing
        Me.UnitConvert18.HideRightSide = True
        Me.UnitConvert18.HideSlider = True
        Me.UnitConvert18.HideTooltipOnTextbox = False
        Me.UnitConvert18.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert18.LockText = False
        Me.UnitConvert18.LockUnits = False
        Me.UnitConvert18.Max = 99999.0!
        Me.UnitConvert18.Min = -99999.0!
        Me.UnitConvert18.MoleWeight = 16.94745!
        Me.UnitConvert18.Name = "UnitConvert18"
        Me.UnitConvert18.Redraw = True
        Me.UnitConvert18.ReturnUnit = "in"
        Me.UnitConvert18.ReturnValue = -99999.0!
        Me.UnitConvert18.ScrollBarLargeChange = 100
        Me.UnitConvert18.ScrollBarMax = 10099
        Me.UnitConvert18.ScrollBarMin = 0
        Me.UnitConvert18.ScrollBarSmallChange = 10
        Me.UnitConvert18.ShowOnlyUnits = False
        Me.UnitConvert18.SpecificGravity = 0.585!
        Me.UnitConvert18.SuppressMsgs = True
        Me.UnitConvert18.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert18.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert18.TextBoxWidth = CType(0, Long)
        Me.UnitConvert18.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert18.TurnsPerInch = 8.0!
        Me.UnitConvert18.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert18.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert17
        '
        Me.UnitConvert17.ActualText = "-99999"
        Me.UnitConvert17.AtmPressure = 14.696!
        Me.UnitConvert17.AutoAdjustMinMax = False
        Me.UnitConvert17.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert17.BasePressurePSIA = 14.696!
        Me.UnitConvert17.BaseTemperatureR = 519.67!
        Me.UnitConvert17.BaseZ = 0.9971!
        Me.UnitConvert17.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert17.Density_g_cm3 = 1.0!
        Me.UnitConvert17.DisplayUnit = "in"
        Me.UnitConvert17.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert17.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert17, "UnitConvert17")
        Me.UnitConvert17.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert17.FormatNumber = Nothing
        Me.UnitConvert17.HideRightSide = False
        Me.UnitConvert17.HideSlider = True
        Me.UnitConvert17.HideTooltipOnTextbox = False
        Me.UnitConvert17.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert17.LockText = False
        Me.UnitConvert17.LockUnits = False
        Me.UnitConvert17.Max = 99999.0!
        Me.UnitConvert17.Min = -99999.0!
        Me.UnitConvert17.MoleWeight = 16.94745!
        Me.UnitConvert17.Name = "UnitConvert17"
        Me.UnitConvert17.Redraw = True
        Me.UnitConvert17.ReturnUnit = "in"
        Me.UnitConvert17.ReturnValue = -99999.0!
        Me.UnitConvert17.ScrollBarLargeChange = 100
        Me.UnitConvert17.ScrollBarMax = 10099
        Me.UnitConvert17.ScrollBarMin = 0
        Me.UnitConvert17.ScrollBarSmallChange = 10
        Me.UnitConvert17.ShowOnlyUnits = False
        Me.UnitConvert17.SpecificGravity = 0.585!
        Me.UnitConvert17.SuppressMsgs = True
        Me.UnitConvert17.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert17.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert17.TextBoxWidth = CType(71, Long)
        Me.UnitConvert17.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert17.TurnsPerInch = 8.0!
        Me.UnitConvert17.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert17.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert16
        '
        Me.UnitConvert16.ActualText = "-99999"
        Me.UnitConvert16.AtmPressure = 14.696!
        Me.UnitConvert16.AutoAdjustMinMax = False
        Me.UnitConvert16.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert16.BasePressurePSIA = 14.696!
        Me.UnitConvert16.BaseTemperatureR = 519.67!
        Me.UnitConvert16.BaseZ = 0.9971!
        Me.UnitConvert16.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert16.Density_g_cm3 = 1.0!
        Me.UnitConvert16.DisplayUnit = "in"
        Me.UnitConvert16.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert16.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert16, "UnitConvert16")
        Me.UnitConvert16.FormatNumber = Nothing
        Me.UnitConvert16.HideRightSide = True
        Me.UnitConvert16.HideSlider = True
        Me.UnitConvert16.HideTooltipOnTextbox = False
        Me.UnitConvert16.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert16.LockText = False
        Me.UnitConvert16.LockUnits = False
        Me.UnitConvert16.Max = 99999.0!
        Me.UnitConvert16.Min = -99999.0!
        Me.UnitConvert16.MoleWeight = 16.94745!
        Me.UnitConvert16.Name = "UnitConvert16"
        Me.UnitConvert16.Redraw = True
        Me.UnitConvert16.ReturnUnit = "in"
        Me.UnitConvert16.ReturnValue = -99999.0!
        Me.UnitConvert16.ScrollBarLargeChange = 100
        Me.UnitConvert16.ScrollBarMax = 10099
        Me.UnitConvert16.ScrollBarMin = 0
        Me.UnitConvert16.ScrollBarSmallChange = 10
        Me.UnitConvert16.ShowOnlyUnits = False
        Me.UnitConvert16.SpecificGravity = 0.585!
        Me.UnitConvert16.SuppressMsgs = True
        Me.UnitConvert16.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert16.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert16.TextBoxWidth = CType(0, Long)
        Me.UnitConvert16.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert16.TurnsPerInch = 8.0!
        Me.UnitConvert16.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert16.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert15
        '
        Me.UnitConvert15.ActualText = "-99999"
        Me.UnitConvert15.AtmPressure = 14.696!
        Me.UnitConvert15.AutoAdjustMinMax = False
        Me.UnitConvert15.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert15.BasePressurePSIA = 14.696!
        Me.UnitConvert15.BaseTemperatureR = 519.67!
        Me.UnitConvert15.BaseZ = 0.9971!
        Me.UnitConvert15.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert15.Density_g_cm3 = 1.0!
        Me.UnitConvert15.DisplayUnit = "in"
        Me.UnitConvert15.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert15.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert15, "UnitConvert15")
        Me.UnitConvert15.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert15.FormatNumber = Nothing
        Me.UnitConvert15.HideRightSide = False
        Me.UnitConvert15.HideSlider = True
        Me.UnitConvert15.HideTooltipOnTextbox = False
        Me.UnitConvert15.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert15.LockText = False
        Me.UnitConvert15.LockUnits = False
        Me.UnitConvert15.Max = 99999.0!
        Me.UnitConvert15.Min = -99999.0!
        Me.UnitConvert15.MoleWeight = 16.94745!
        Me.UnitConvert15.Name = "UnitConvert15"
        Me.UnitConvert15.Redraw = True
        Me.UnitConvert15.ReturnUnit = "in"
        Me.UnitConvert15.ReturnValue = -99999.0!
        Me.UnitConvert15.ScrollBarLargeChange = 100
        Me.UnitConvert15.ScrollBarMax = 10099
        Me.UnitConvert15.ScrollBarMin = 0
        Me.UnitConvert15.ScrollBarSmallChange = 10
        Me.UnitConvert15.ShowOnlyUnits = False
        Me.UnitConvert15.SpecificGravity = 0.585!
        Me.UnitConvert15.SuppressMsgs = True
        Me.UnitConvert15.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert15.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert15.TextBoxWidth = CType(71, Long)
        Me.UnitConvert15.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert15.TurnsPerInch = 8.0!
        Me.UnitConvert15.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert15.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert14
        '
        Me.UnitConvert14.ActualText = "-99999"
        Me.UnitConvert14.AtmPressure = 14.696!
        Me.UnitConvert14.AutoAdjustMinMax = False
        Me.UnitConvert14.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert14.BasePressurePSIA = 14.696!
        Me.UnitConvert14.BaseTemperatureR = 519.67!
        Me.UnitConvert14.BaseZ = 0.9971!
        Me.UnitConvert14.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert14.Density_g_cm3 = 1.0!
        Me.UnitConvert14.DisplayUnit = "in"
        Me.UnitConvert14.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert14.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert14, "UnitConvert14")
        Me.UnitConvert14.FormatNumber = Nothing
        Me.UnitConvert14.HideRightSide = True
        Me.UnitConvert14.HideSlider = True
        Me.UnitConvert14.HideTooltipOnTextbox = False
        Me.UnitConvert14.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert14.LockText = False
        Me.UnitConvert14.LockUnits = False
        Me.UnitConvert14.Max = 99999.0!
        Me.UnitConvert14.Min = -99999.0!
        Me.UnitConvert14.MoleWeight = 16.94745!
        Me.UnitConvert14.Name = "UnitConvert14"
        Me.UnitConvert14.Redraw = True
        Me.UnitConvert14.ReturnUnit = "in"
        Me.UnitConvert14.ReturnValue = -99999.0!
        Me.UnitConvert14.ScrollBarLargeChange = 100
        Me.UnitConvert14.ScrollBarMax = 10099
        Me.UnitConvert14.ScrollBarMin = 0
        Me.UnitConvert14.ScrollBarSmallChange = 10
        Me.UnitConvert14.ShowOnlyUnits = False
        Me.UnitConvert14.SpecificGravity = 0.585!
        Me.UnitConvert14.SuppressMsgs = True
        Me.UnitConvert14.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert14.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert14.TextBoxWidth = CType(0, Long)
        Me.UnitConvert14.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert14.TurnsPerInch = 8.0!
        Me.UnitConvert14.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert14.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert13
        '
        Me.UnitConvert13.ActualText = "-99999"
        Me.UnitConvert13.AtmPressure = 14.696!
        Me.UnitConvert13.AutoAdjustMinMax = False
        Me.UnitConvert13.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert13.BasePressurePSIA = 14.696!
        Me.UnitConvert13.BaseTemperatureR = 519.67!
        Me.UnitConvert13.BaseZ = 0.9971!
        Me.UnitConvert13.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert13.Density_g_cm3 = 1.0!
        Me.UnitConvert13.DisplayUnit = "in"
        Me.UnitConvert13.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert13.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert13, "UnitConvert13")
        Me.UnitConvert13.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert13.FormatNumber = Nothing
        Me.UnitConvert13.HideRightSide = False
        Me.UnitConvert13.HideSlider = True
        Me.UnitConvert13.HideTooltipOnTextbox = False
        Me.UnitConvert13.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert13.LockText = False
        Me.UnitConvert13.LockUnits = False
        Me.UnitConvert13.Max = 99999.0!
        Me.UnitConvert13.Min = -99999.0!
        Me.UnitConvert13.MoleWeight = 16.94745!
        Me.UnitConvert13.Name = "UnitConvert13"
        Me.UnitConvert13.Redraw = True
        Me.UnitConvert13.ReturnUnit = "in"
        Me.UnitConvert13.ReturnValue = -99999.0!
        Me.UnitConvert13.ScrollBarLargeChange = 100
        Me.UnitConvert13.ScrollBarMax = 10099
        Me.UnitConvert13.ScrollBarMin = 0
        Me.UnitConvert13.ScrollBarSmallChange = 10
        Me.UnitConvert13.ShowOnlyUnits = False
        Me.UnitConvert13.SpecificGravity = 0.585!
        Me.UnitConvert13.SuppressMsgs = True
        Me.UnitConvert13.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert13.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert13.TextBoxWidth = CType(71, Long)
        Me.UnitConvert13.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert13.TurnsPerInch = 8.0!
        Me.UnitConvert13.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert13.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert12
        '
        Me.UnitConvert12.ActualText = "-99999"
        Me.UnitConvert12.AtmPressure = 14.696!
        Me.UnitConvert12.AutoAdjustMinMax = False
        Me.UnitConvert12.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert12.BasePressurePSIA = 14.696!
        Me.UnitConvert12.BaseTemperatureR = 519.67!
        Me.UnitConvert12.BaseZ = 0.9971!
        Me.UnitConvert12.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert12.Density_g_cm3 = 1.0!
        Me.UnitConvert12.DisplayUnit = "in"
        Me.UnitConvert12.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert12.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert12, "UnitConvert12")
        Me.UnitConvert12.FormatNumber = Nothing
        Me.UnitConvert12.HideRightSide = True
        Me.UnitConvert12.HideSlider = True
        Me.UnitConvert12.HideTooltipOnTextbox = False
        Me.UnitConvert12.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert12.LockText = False
        Me.UnitConvert12.LockUnits = False
        Me.UnitConvert12.Max = 99999.0!
        Me.UnitConvert12.Min = -99999.0!
        Me.UnitConvert12.MoleWeight = 16.94745!
        Me.UnitConvert12.Name = "UnitConvert12"
        Me.UnitConvert12.Redraw = True
        Me.UnitConvert12.ReturnUnit = "in"
        Me.UnitConvert12.ReturnValue = -99999.0!
        Me.UnitConvert12.ScrollBarLargeChange = 100
        Me.UnitConvert12.ScrollBarMax = 10099
        Me.UnitConvert12.ScrollBarMin = 0
        Me.UnitConvert12.ScrollBarSmallChange = 10
        Me.UnitConvert12.ShowOnlyUnits = False
        Me.UnitConvert12.SpecificGravity = 0.585!
        Me.UnitConvert12.SuppressMsgs = True
        Me.UnitConvert12.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert12.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert12.TextBoxWidth = CType(0, Long)
        Me.UnitConvert12.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert12.TurnsPerInch = 8.0!
        Me.UnitConvert12.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert12.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert11
        '
        Me.UnitConvert11.ActualText = "-99999"
        Me.UnitConvert11.AtmPressure = 14.696!
        Me.UnitConvert11.AutoAdjustMinMax = False
        Me.UnitConvert11.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert11.BasePressurePSIA = 14.696!
        Me.UnitConvert11.BaseTemperatureR = 519.67!
        Me.UnitConvert11.BaseZ = 0.9971!
        Me.UnitConvert11.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert11.Density_g_cm3 = 1.0!
        Me.UnitConvert11.DisplayUnit = "in"
        Me.UnitConvert11.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert11.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert11, "UnitConvert11")
        Me.UnitConvert11.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert11.FormatNumber = Nothing
        Me.UnitConvert11.HideRightSide = False
        Me.UnitConvert11.HideSlider = True
        Me.UnitConvert11.HideTooltipOnTextbox = False
        Me.UnitConvert11.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert11.LockText = False
        Me.UnitConvert11.LockUnits = False
        Me.UnitConvert11.Max = 99999.0!
        Me.UnitConvert11.Min = -99999.0!
        Me.UnitConvert11.MoleWeight = 16.94745!
        Me.UnitConvert11.Name = "UnitConvert11"
        Me.UnitConvert11.Redraw = True
        Me.UnitConvert11.ReturnUnit = "in"
        Me.UnitConvert11.ReturnValue = -99999.0!
        Me.UnitConvert11.ScrollBarLargeChange = 100
        Me.UnitConvert11.ScrollBarMax = 10099
        Me.UnitConvert11.ScrollBarMin = 0
        Me.UnitConvert11.ScrollBarSmallChange = 10
        Me.UnitConvert11.ShowOnlyUnits = False
        Me.UnitConvert11.SpecificGravity = 0.585!
        Me.UnitConvert11.SuppressMsgs = True
        Me.UnitConvert11.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert11.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert11.TextBoxWidth = CType(71, Long)
        Me.UnitConvert11.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert11.TurnsPerInch = 8.0!
        Me.UnitConvert11.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert11.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert10
        '
        Me.UnitConvert10.ActualText = "-99999"
        Me.UnitConvert10.AtmPressure = 14.696!
        Me.UnitConvert10.AutoAdjustMinMax = False
        Me.UnitConvert10.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert10.BasePressurePSIA = 14.696!
        Me.UnitConvert10.BaseTemperatureR = 519.67!
        Me.UnitConvert10.BaseZ = 0.9971!
        Me.UnitConvert10.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert10.Density_g_cm3 = 1.0!
        Me.UnitConvert10.DisplayUnit = "in"
        Me.UnitConvert10.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert10.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert10, "UnitConvert10")
        Me.UnitConvert10.FormatNumber = Nothing
        Me.UnitConvert10.HideRightSide = True
        Me.UnitConvert10.HideSlider = True
        Me.UnitConvert10.HideTooltipOnTextbox = False
        Me.UnitConvert10.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert10.LockText = False
        Me.UnitConvert10.LockUnits = False
        Me.UnitConvert10.Max = 99999.0!
        Me.UnitConvert10.Min = -99999.0!
        Me.UnitConvert10.MoleWeight = 16.94745!
        Me.UnitConvert10.Name = "UnitConvert10"
        Me.UnitConvert10.Redraw = True
        Me.UnitConvert10.ReturnUnit = "in"
        Me.UnitConvert10.ReturnValue = -99999.0!
        Me.UnitConvert10.ScrollBarLargeChange = 100
        Me.UnitConvert10.ScrollBarMax = 10099
        Me.UnitConvert10.ScrollBarMin = 0
        Me.UnitConvert10.ScrollBarSmallChange = 10
        Me.UnitConvert10.ShowOnlyUnits = False
        Me.UnitConvert10.SpecificGravity = 0.585!
        Me.UnitConvert10.SuppressMsgs = True
        Me.UnitConvert10.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert10.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert10.TextBoxWidth = CType(0, Long)
        Me.UnitConvert10.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert10.TurnsPerInch = 8.0!
        Me.UnitConvert10.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert10.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert9
        '
        Me.UnitConvert9.ActualText = "-99999"
        Me.UnitConvert9.AtmPressure = 14.696!
        Me.UnitConvert9.AutoAdjustMinMax = False
        Me.UnitConvert9.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert9.BasePressurePSIA = 14.696!
        Me.UnitConvert9.BaseTemperatureR = 519.67!
        Me.UnitConvert9.BaseZ = 0.9971!
        Me.UnitConvert9.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert9.Density_g_cm3 = 1.0!
        Me.UnitConvert9.DisplayUnit = "in"
        Me.UnitConvert9.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert9.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert9, "UnitConvert9")
        Me.UnitConvert9.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert9.FormatNumber = Nothing
        Me.UnitConvert9.HideRightSide = False
        Me.UnitConvert9.HideSlider = True
        Me.UnitConvert9.HideTooltipOnTextbox = False
        Me.UnitConvert9.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert9.LockText = False
        Me.UnitConvert9.LockUnits = False
        Me.UnitConvert9.Max = 99999.0!
        Me.UnitConvert9.Min = -99999.0!
        Me.UnitConvert9.MoleWeight = 16.94745!
        Me.UnitConvert9.Name = "UnitConvert9"
        Me.UnitConvert9.Redraw = True
        Me.UnitConvert9.ReturnUnit = "in"
        Me.UnitConvert9.ReturnValue = -99999.0!
        Me.UnitConvert9.ScrollBarLargeChange = 100
        Me.UnitConvert9.ScrollBarMax = 10099
        Me.UnitConvert9.ScrollBarMin = 0
        Me.UnitConvert9.ScrollBarSmallChange = 10
        Me.UnitConvert9.ShowOnlyUnits = False
        Me.UnitConvert9.SpecificGravity = 0.585!
        Me.UnitConvert9.SuppressMsgs = True
        Me.UnitConvert9.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert9.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert9.TextBoxWidth = CType(71, Long)
        Me.UnitConvert9.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert9.TurnsPerInch = 8.0!
        Me.UnitConvert9.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert9.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert8
        '
        Me.UnitConvert8.ActualText = "-99999"
        Me.UnitConvert8.AtmPressure = 14.696!
        Me.UnitConvert8.AutoAdjustMinMax = False
        Me.UnitConvert8.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert8.BasePressurePSIA = 14.696!
        Me.UnitConvert8.BaseTemperatureR = 519.67!
        Me.UnitConvert8.BaseZ = 0.9971!
        Me.UnitConvert8.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert8.Density_g_cm3 = 1.0!
        Me.UnitConvert8.DisplayUnit = "in"
        Me.UnitConvert8.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert8.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert8, "UnitConvert8")
        Me.UnitConvert8.FormatNumber = Nothing
        Me.UnitConvert8.HideRightSide = True
        Me.UnitConvert8.HideSlider = True
        Me.UnitConvert8.HideTooltipOnTextbox = False
        Me.UnitConvert8.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert8.LockText = False
        Me.UnitConvert8.LockUnits = False
        Me.UnitConvert8.Max = 99999.0!
        Me.UnitConvert8.Min = -99999.0!
        Me.UnitConvert8.MoleWeight = 16.94745!
        Me.UnitConvert8.Name = "UnitConvert8"
        Me.UnitConvert8.Redraw = True
        Me.UnitConvert8.ReturnUnit = "in"
        Me.UnitConvert8.ReturnValue = -99999.0!
        Me.UnitConvert8.ScrollBarLargeChange = 100
        Me.UnitConvert8.ScrollBarMax = 10099
        Me.UnitConvert8.ScrollBarMin = 0
        Me.UnitConvert8.ScrollBarSmallChange = 10
        Me.UnitConvert8.ShowOnlyUnits = False
        Me.UnitConvert8.SpecificGravity = 0.585!
        Me.UnitConvert8.SuppressMsgs = True
        Me.UnitConvert8.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert8.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert8.TextBoxWidth = CType(0, Long)
        Me.UnitConvert8.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert8.TurnsPerInch = 8.0!
        Me.UnitConvert8.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert8.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert7
        '
        Me.UnitConvert7.ActualText = "-99999"
        Me.UnitConvert7.AtmPressure = 14.696!
        Me.UnitConvert7.AutoAdjustMinMax = False
        Me.UnitConvert7.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert7.BasePressurePSIA = 14.696!
        Me.UnitConvert7.BaseTemperatureR = 519.67!
        Me.UnitConvert7.BaseZ = 0.9971!
        Me.UnitConvert7.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert7.Density_g_cm3 = 1.0!
        Me.UnitConvert7.DisplayUnit = "in"
        Me.UnitConvert7.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert7.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert7, "UnitConvert7")
        Me.UnitConvert7.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert7.FormatNumber = Nothing
        Me.UnitConvert7.HideRightSide = False
        Me.UnitConvert7.HideSlider = True
        Me.UnitConvert7.HideTooltipOnTextbox = False
        Me.UnitConvert7.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert7.LockText = False
        Me.UnitConvert7.LockUnits = False
        Me.UnitConvert7.Max = 99999.0!
        Me.UnitConvert7.Min = -99999.0!
        Me.UnitConvert7.MoleWeight = 16.94745!
        Me.UnitConvert7.Name = "UnitConvert7"
        Me.UnitConvert7.Redraw = True
        Me.UnitConvert7.ReturnUnit = "in"
        Me.UnitConvert7.ReturnValue = -99999.0!
        Me.UnitConvert7.ScrollBarLargeChange = 100
        Me.UnitConvert7.ScrollBarMax = 10099
        Me.UnitConvert7.ScrollBarMin = 0
        Me.UnitConvert7.ScrollBarSmallChange = 10
        Me.UnitConvert7.ShowOnlyUnits = False
        Me.UnitConvert7.SpecificGravity = 0.585!
        Me.UnitConvert7.SuppressMsgs = True
        Me.UnitConvert7.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert7.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert7.TextBoxWidth = CType(71, Long)
        Me.UnitConvert7.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert7.TurnsPerInch = 8.0!
        Me.UnitConvert7.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert7.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert6
        '
        Me.UnitConvert6.ActualText = "-99999"
        Me.UnitConvert6.AtmPressure = 14.696!
        Me.UnitConvert6.AutoAdjustMinMax = False
        Me.UnitConvert6.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert6.BasePressurePSIA = 14.696!
        Me.UnitConvert6.BaseTemperatureR = 519.67!
        Me.UnitConvert6.BaseZ = 0.9971!
        Me.UnitConvert6.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert6.Density_g_cm3 = 1.0!
        Me.UnitConvert6.DisplayUnit = "in"
        Me.UnitConvert6.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert6.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert6, "UnitConvert6")
        Me.UnitConvert6.FormatNumber = Nothing
        Me.UnitConvert6.HideRightSide = True
        Me.UnitConvert6.HideSlider = True
        Me.UnitConvert6.HideTooltipOnTextbox = False
        Me.UnitConvert6.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert6.LockText = False
        Me.UnitConvert6.LockUnits = False
        Me.UnitConvert6.Max = 99999.0!
        Me.UnitConvert6.Min = -99999.0!
        Me.UnitConvert6.MoleWeight = 16.94745!
        Me.UnitConvert6.Name = "UnitConvert6"
        Me.UnitConvert6.Redraw = True
        Me.UnitConvert6.ReturnUnit = "in"
        Me.UnitConvert6.ReturnValue = -99999.0!
        Me.UnitConvert6.ScrollBarLargeChange = 100
        Me.UnitConvert6.ScrollBarMax = 10099
        Me.UnitConvert6.ScrollBarMin = 0
        Me.UnitConvert6.ScrollBarSmallChange = 10
        Me.UnitConvert6.ShowOnlyUnits = False
        Me.UnitConvert6.SpecificGravity = 0.585!
        Me.UnitConvert6.SuppressMsgs = True
        Me.UnitConvert6.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert6.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert6.TextBoxWidth = CType(0, Long)
        Me.UnitConvert6.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert6.TurnsPerInch = 8.0!
        Me.UnitConvert6.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert6.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert5
        '
        Me.UnitConvert5.ActualText = "-99999"
        Me.UnitConvert5.AtmPressure = 14.696!
        Me.UnitConvert5.AutoAdjustMinMax = False
        Me.UnitConvert5.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert5.BasePressurePSIA = 14.696!
        Me.UnitConvert5.BaseTemperatureR = 519.67!
        Me.UnitConvert5.BaseZ = 0.9971!
        Me.UnitConvert5.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert5.Density_g_cm3 = 1.0!
        Me.UnitConvert5.DisplayUnit = "in"
        Me.UnitConvert5.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert5.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert5, "UnitConvert5")
        Me.UnitConvert5.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert5.FormatNumber = Nothing
        Me.UnitConvert5.HideRightSide = False
        Me.UnitConvert5.HideSlider = True
        Me.UnitConvert5.HideTooltipOnTextbox = False
        Me.UnitConvert5.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert5.LockText = False
        Me.UnitConvert5.LockUnits = False
        Me.UnitConvert5.Max = 99999.0!
        Me.UnitConvert5.Min = -99999.0!
        Me.UnitConvert5.MoleWeight = 16.94745!
        Me.UnitConvert5.Name = "UnitConvert5"
        Me.UnitConvert5.Redraw = True
        Me.UnitConvert5.ReturnUnit = "in"
        Me.UnitConvert5.ReturnValue = -99999.0!
        Me.UnitConvert5.ScrollBarLargeChange = 100
        Me.UnitConvert5.ScrollBarMax = 10099
        Me.UnitConvert5.ScrollBarMin = 0
        Me.UnitConvert5.ScrollBarSmallChange = 10
        Me.UnitConvert5.ShowOnlyUnits = False
        Me.UnitConvert5.SpecificGravity = 0.585!
        Me.UnitConvert5.SuppressMsgs = True
        Me.UnitConvert5.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert5.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert5.TextBoxWidth = CType(71, Long)
        Me.UnitConvert5.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert5.TurnsPerInch = 8.0!
        Me.UnitConvert5.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert5.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert4
        '
        Me.UnitConvert4.ActualText = "-99999"
        Me.UnitConvert4.AtmPressure = 14.696!
        Me.UnitConvert4.AutoAdjustMinMax = False
        Me.UnitConvert4.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert4.BasePressurePSIA = 14.696!
        Me.UnitConvert4.BaseTemperatureR = 519.67!
        Me.UnitConvert4.BaseZ = 0.9971!
        Me.UnitConvert4.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert4.Density_g_cm3 = 1.0!
        Me.UnitConvert4.DisplayUnit = "in"
        Me.UnitConvert4.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert4.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert4, "UnitConvert4")
        Me.UnitConvert4.FormatNumber = Nothing
        Me.UnitConvert4.HideRightSide = True
        Me.UnitConvert4.HideSlider = True
        Me.UnitConvert4.HideTooltipOnTextbox = False
        Me.UnitConvert4.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert4.LockText = False
        Me.UnitConvert4.LockUnits = False
        Me.UnitConvert4.Max = 99999.0!
        Me.UnitConvert4.Min = -99999.0!
        Me.UnitConvert4.MoleWeight = 16.94745!
        Me.UnitConvert4.Name = "UnitConvert4"
        Me.UnitConvert4.Redraw = True
        Me.UnitConvert4.ReturnUnit = "in"
        Me.UnitConvert4.ReturnValue = -99999.0!
        Me.UnitConvert4.ScrollBarLargeChange = 100
        Me.UnitConvert4.ScrollBarMax = 10099
        Me.UnitConvert4.ScrollBarMin = 0
        Me.UnitConvert4.ScrollBarSmallChange = 10
        Me.UnitConvert4.ShowOnlyUnits = False
        Me.UnitConvert4.SpecificGravity = 0.585!
        Me.UnitConvert4.SuppressMsgs = True
        Me.UnitConvert4.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert4.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert4.TextBoxWidth = CType(0, Long)
        Me.UnitConvert4.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert4.TurnsPerInch = 8.0!
        Me.UnitConvert4.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert4.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'UnitConvert3
        '
        Me.UnitConvert3.ActualText = "-99999"
        Me.UnitConvert3.AtmPressure = 14.696!
        Me.UnitConvert3.AutoAdjustMinMax = False
        Me.UnitConvert3.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert3.BasePressurePSIA = 14.696!
        Me.UnitConvert3.BaseTemperatureR = 519.67!
        Me.UnitConvert3.BaseZ = 0.9971!
        Me.UnitConvert3.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert3.Density_g_cm3 = 1.0!
        Me.UnitConvert3.DisplayUnit = "in"
        Me.UnitConvert3.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert3.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert3, "UnitConvert3")
        Me.UnitConvert3.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert3.FormatNumber = Nothing
        Me.UnitConvert3.HideRightSide = False
        Me.UnitConvert3.HideSlider = True
        Me.UnitConvert3.HideTooltipOnTextbox = False
        Me.UnitConvert3.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert3.LockText = False
        Me.UnitConvert3.LockUnits = False
        Me.UnitConvert3.Max = 99999.0!
        Me.UnitConvert3.Min = -99999.0!
        Me.UnitConvert3.MoleWeight = 16.94745!
        Me.UnitConvert3.Name = "UnitConvert3"
        Me.UnitConvert3.Redraw = True
        Me.UnitConvert3.ReturnUnit = "in"
        Me.UnitConvert3.ReturnValue = -99999.0!
        Me.UnitConvert3.ScrollBarLargeChange = 100
        Me.UnitConvert3.ScrollBarMax = 10099
        Me.UnitConvert3.ScrollBarMin = 0
        Me.UnitConvert3.ScrollBarSmallChange = 10
        Me.UnitConvert3.ShowOnlyUnits = False
        Me.UnitConvert3.SpecificGravity = 0.585!
        Me.UnitConvert3.SuppressMsgs = True
        Me.UnitConvert3.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert3.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert3.TextBoxWidth = CType(71, Long)
        Me.UnitConvert3.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert3.TurnsPerInch = 8.0!
        Me.UnitConvert3.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert3.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert2
        '
        Me.UnitConvert2.ActualText = "-99999"
        Me.UnitConvert2.AtmPressure = 14.696!
        Me.UnitConvert2.AutoAdjustMinMax = False
        Me.UnitConvert2.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert2.BasePressurePSIA = 14.696!
        Me.UnitConvert2.BaseTemperatureR = 519.67!
        Me.UnitConvert2.BaseZ = 0.9971!
        Me.UnitConvert2.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert2.Density_g_cm3 = 1.0!
        Me.UnitConvert2.DisplayUnit = "in"
        Me.UnitConvert2.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert2.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert2, "UnitConvert2")
        Me.UnitConvert2.FormatNumber = Nothing
        Me.UnitConvert2.HideRightSide = True
        Me.UnitConvert2.HideSlider = True
        Me.UnitConvert2.HideTooltipOnTextbox = False
        Me.UnitConvert2.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert2.LockText = False
        Me.UnitConvert2.LockUnits = False
        Me.UnitConvert2.Max = 99999.0!
        Me.UnitConvert2.Min = -99999.0!
        Me.UnitConvert2.MoleWeight = 16.94745!
        Me.UnitConvert2.Name = "UnitConvert2"
        Me.UnitConvert2.Redraw = True
        Me.UnitConvert2.ReturnUnit = "in"
        Me.UnitConvert2.ReturnValue = -99999.0!
        Me.UnitConvert2.ScrollBarLargeChange = 100
        Me.UnitConvert2.ScrollBarMax = 10099
        Me.UnitConvert2.ScrollBarMin = 0
        Me.UnitConvert2.ScrollBarSmallChange = 10
        Me.UnitConvert2.ShowOnlyUnits = False
        Me.UnitConvert2.SpecificGravity = 0.585!
        Me.UnitConvert2.SuppressMsgs = True
        Me.UnitConvert2.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert2.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert2.TextBoxWidth = CType(0, Long)
        Me.UnitConvert2.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert2.TurnsPerInch = 8.0!
        Me.UnitConvert2.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert2.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Name = "Label16"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Name = "Label15"
        '
        'UnitConvert1
        '
        Me.UnitConvert1.ActualText = "-99999"
        Me.UnitConvert1.AtmPressure = 14.696!
        Me.UnitConvert1.AutoAdjustMinMax = False
        Me.UnitConvert1.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert1.BasePressurePSIA = 14.696!
        Me.UnitConvert1.BaseTemperatureR = 519.67!
        Me.UnitConvert1.BaseZ = 0.9971!
        Me.UnitConvert1.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert1.Density_g_cm3 = 1.0!
        Me.UnitConvert1.DisplayUnit = "in"
        Me.UnitConvert1.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert1.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert1, "UnitConvert1")
        Me.UnitConvert1.ForeColor = System.Drawing.Color.Black
        Me.UnitConvert1.FormatNumber = Nothing
        Me.UnitConvert1.HideRightSide = False
        Me.UnitConvert1.HideSlider = True
        Me.UnitConvert1.HideTooltipOnTextbox = False
        Me.UnitConvert1.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert1.LockText = False
        Me.UnitConvert1.LockUnits = False
        Me.UnitConvert1.Max = 99999.0!
        Me.UnitConvert1.Min = -99999.0!
        Me.UnitConvert1.MoleWeight = 16.94745!
        Me.UnitConvert1.Name = "UnitConvert1"
        Me.UnitConvert1.Redraw = True
        Me.UnitConvert1.ReturnUnit = "in"
        Me.UnitConvert1.ReturnValue = -99999.0!
        Me.UnitConvert1.ScrollBarLargeChange = 100
        Me.UnitConvert1.ScrollBarMax = 10099
        Me.UnitConvert1.ScrollBarMin = 0
        Me.UnitConvert1.ScrollBarSmallChange = 10
        Me.UnitConvert1.ShowOnlyUnits = False
        Me.UnitConvert1.SpecificGravity = 0.585!
        Me.UnitConvert1.SuppressMsgs = True
        Me.UnitConvert1.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert1.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert1.TextBoxWidth = CType(71, Long)
        Me.UnitConvert1.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert1.TurnsPerInch = 8.0!
        Me.UnitConvert1.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert1.UnitsForeColor = System.Drawing.Color.Black
        '
        'UnitConvert0
        '
        Me.UnitConvert0.ActualText = "-99999"
        Me.UnitConvert0.AtmPressure = 14.696!
        Me.UnitConvert0.AutoAdjustMinMax = False
        Me.UnitConvert0.BackColor = System.Drawing.Color.Transparent
        Me.UnitConvert0.BasePressurePSIA = 14.696!
        Me.UnitConvert0.BaseTemperatureR = 519.67!
        Me.UnitConvert0.BaseZ = 0.9971!
        Me.UnitConvert0.ControlFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.UnitConvert0.Density_g_cm3 = 1.0!
        Me.UnitConvert0.DisplayUnit = "in"
        Me.UnitConvert0.DisplayUnitType = UnitConversion.UnitTypeEnum.TypeDistance
        Me.UnitConvert0.DisplayValue = -99999.0!
        resources.ApplyResources(Me.UnitConvert0, "UnitConvert0")
        Me.UnitConvert0.FormatNumber = Nothing
        Me.UnitConvert0.HideRightSide = True
        Me.UnitConvert0.HideSlider = False
        Me.UnitConvert0.HideTooltipOnTextbox = False
        Me.UnitConvert0.LockedUnitBackColor = System.Drawing.Color.Red
        Me.UnitConvert0.LockText = False
        Me.UnitConvert0.LockUnits = False
        Me.UnitConvert0.Max = 99999.0!
        Me.UnitConvert0.Min = -99999.0!
        Me.UnitConvert0.MoleWeight = 16.94745!
        Me.UnitConvert0.Name = "UnitConvert0"
        Me.UnitConvert0.Redraw = True
        Me.UnitConvert0.ReturnUnit = "in"
        Me.UnitConvert0.ReturnValue = -99999.0!
        Me.UnitConvert0.ScrollBarLargeChange = 100
        Me.UnitConvert0.ScrollBarMax = 10099
        Me.UnitConvert0.ScrollBarMin = 0
        Me.UnitConvert0.ScrollBarSmallChange = 10
        Me.UnitConvert0.ShowOnlyUnits = False
        Me.UnitConvert0.SpecificGravity = 0.585!
        Me.UnitConvert0.SuppressMsgs = True
        Me.UnitConvert0.TextBackColor = System.Drawing.SystemColors.Window
        Me.UnitConvert0.TextBoxBorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitConvert0.TextBoxWidth = CType(0, Long)
        Me.UnitConvert0.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.UnitConvert0.TurnsPerInch = 8.0!
        Me.UnitConvert0.UnitsBackColor = System.Drawing.Color.LightBlue
        Me.UnitConvert0.UnitsForeColor = System.Drawing.Color.Firebrick
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'Label0
        '
        resources.ApplyResources(Me.Label0, "Label0")
        Me.Label0.ForeColor = System.Drawing.Color.Black
        Me.Label0.Name = "Label0"
        '
        'gbInstructions
        '
        Me.gbInstructions.Controls.Add(Me.txtInstructions)
        resources.ApplyResources(Me.gbInstructions, "gbInstructions")
        Me.gbInstructions.ForeColor = System.Drawing.Color.Black
        Me.gbInstructions.Name = "gbInstructions"
        Me.gbInstructions.TabStop = False
        '
        'txtInstructions
        '
        Me.txtInstructions.BackColor = System.Drawing.Color.LemonChiffon
        resources.ApplyResources(Me.txtInstructions, "txtInstructions")
        Me.txtInstructions.Name = "txtInstructions"
        Me.txtInstructions.ReadOnly = True
        '
        'Label99
        '
        resources.ApplyResources(Me.Label99, "Label99")
        Me.Label99.Name = "Label99"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1"), resources.GetString("ComboBox1.Items2"), resources.GetString("ComboBox1.Items3")})
        Me.ComboBox1.Name = "ComboBox1"
        '
        'cmdEvaluate
        '
        Me.cmdEvaluate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.cmdEvaluate, "cmdEvaluate")
        Me.cmdEvaluate.Name = "cmdEvaluate"
        Me.cmdEvaluate.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BackgroundImage = AppResources.NORLETEC_logo_average_size
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.MarqueeAnimationSpeed = 0
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'cmdCollapseGrid
        '
        Me.cmdCollapseGrid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.cmdCollapseGrid, "cmdCollapseGrid")
        Me.cmdCollapseGrid.Name = "cmdCollapseGrid"
        Me.cmdCollapseGrid.UseVisualStyleBackColor = False
        '
        'chkUseTextFilePoints
        '
        resources.ApplyResources(Me.chkUseTextFilePoints, "chkUseTextFilePoints")
        Me.chkUseTextFilePoints.Name = "chkUseTextFilePoints"
        Me.ToolTip1.SetToolTip(Me.chkUseTextFilePoints, resources.GetString("chkUseTextFilePoints.ToolTip"))
        Me.chkUseTextFilePoints.UseVisualStyleBackColor = True
        '
        'cmdBrowseTextFile
        '
        Me.cmdBrowseTextFile.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.cmdBrowseTextFile, "cmdBrowseTextFile")
        Me.cmdBrowseTextFile.Name = "cmdBrowseTextFile"
        Me.ToolTip1.SetToolTip(Me.cmdBrowseTextFile, resources.GetString("cmdBrowseTextFile.ToolTip"))
        Me.cmdBrowseTextFile.UseVisualStyleBackColor = False
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Name = "Label11"
        Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'lblLastVersion
        '
        Me.lblLastVersion.BackColor = System.Drawing.Color.Firebrick
        Me.lblLastVersion.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblLastVersion, "lblLastVersion")
        Me.lblLastVersion.ForeColor = System.Drawing.Color.Yellow
        Me.lblLastVersion.Name = "lblLastVersion"
        Me.ToolTip1.SetToolTip(Me.lblLastVersion, resources.GetString("lblLastVersion.ToolTip"))
        '
        'txtReport
        '
        Me.txtReport.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtReport, "txtReport")
        Me.txtReport.Name = "txtReport"
        Me.txtReport.ReadOnly = True
        '
        'AutomaticUpdater1
        '
        Me.AutomaticUpdater1.BackColor = System.Drawing.Color.White
        Me.AutomaticUpdater1.ContainerForm = Me
        Me.AutomaticUpdater1.DaysBetweenChecks = 7
        resources.ApplyResources(Me.AutomaticUpdater1, "AutomaticUpdater1")
        Me.AutomaticUpdater1.Name = "AutomaticUpdater1"
        Me.AutomaticUpdater1.ToolStripItem = Me.mnuUpdates
        Me.AutomaticUpdater1.UpdateType = wyDay.Controls.UpdateType.DoNothing
        Me.AutomaticUpdater1.WaitBeforeCheckSecs = 300
        Me.AutomaticUpdater1.wyUpdateCommandline = Nothing
        '
        'mnuBrowseFile
        '
        Me.mnuBrowseFile.Name = "mnuBrowseFile"
        resources.ApplyResources(Me.mnuBrowseFile, "mnuBrowseFile")
        '
        'OpenTextFileDialog
        '
        resources.ApplyResources(Me.OpenTextFileDialog, "OpenTextFileDialog")
        '
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.lblLastVersion)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmdBrowseTextFile)
        Me.Controls.Add(Me.chkUseTextFilePoints)
        Me.Controls.Add(Me.AutomaticUpdater1)
        Me.Controls.Add(Me.cmdCollapseGrid)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdEvaluate)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.gbInstructions)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.gbRanges)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.mnu)
        Me.Controls.Add(Me.txtReport)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnu
        Me.Name = "frmMain"
        Me.Opacity = 0R
        Me.mnu.ResumeLayout(False)
        Me.mnu.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.gbRanges.ResumeLayout(False)
        Me.gbRanges.PerformLayout()
        Me.gbInstructions.ResumeLayout(False)
        Me.gbInstructions.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutomaticUpdater1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
