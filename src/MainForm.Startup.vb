' Startup for the main form. The Load handler runs in a fixed order: it allocates the shared
' Helpers.Config arrays, sets the ranges of the unit-entry controls, and builds two identically
' configured kernels. It then lays out the model grid, shows the license dialog if needed, fills
' the combo box, and restores the recent lists. After that it resets the form and finally opens
' any file named on the command line. _isLoading is True for most of this, which stops the grid's
' Leave handler from resizing the grid. The grid-size handlers share _gridHeight: a cell click
' grows the grid by the report's height, and Leave or a header double click shrinks it back. The
' remaining members are helpers for paths, sample files, random values and load-step checks.
Imports System.IO
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The resources window exists from construction, so ShowCompressorResources can read its
	''' Visible property on the first click. It reports False until Show is called.
	''' </summary>
	Public Sub New()
		_mainResources = New Compressor_Resources.frmCompressorResourcesMain
		InitializeComponent()
	End Sub

	Private Sub OnMainFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' When the updater is closing the app to install, only _skipSavePrompt is set. The rest of
		' setup never runs, including the final Opacity change and the splash close.
		If AutomaticUpdater1.ClosingForInstall Then
			_skipSavePrompt = True
			Exit Sub
		End If
		' _isLoading stays True until after ResetForm and ApplyAtmPressure. While it is set,
		' RestoreGridHeight ignores Leave events.
		_isLoading = True
		' Must come first, because ResetForm, file loading and IsLoadStepValid all index into
		' these Helpers.Config arrays.
		AllocateArrays()
		ConfigureUnitConverters()
		' The license is set through the type before either kernel instance is constructed. Both
		' kernels then receive the same two settings.
		eRCM_Kernel.eRCM_KernelControl.SetLicense("YOUR-LICENSE-KEY")
		FirstKernel = New eRCM_Kernel.eRCM_KernelControl
		FirstKernel.NORLETEC_Only(17.58177)
		FirstKernel.NORLETEC_SetPinRevUserDegree(10)
		SecondKernel = New eRCM_Kernel.eRCM_KernelControl
		SecondKernel.NORLETEC_Only(17.58177)
		SecondKernel.NORLETEC_SetPinRevUserDegree(10)
		' The collapse handlers restore the grid to its designed height, and the expand handler
		' compares against it.
		_gridHeight = Grid1.Height
		UnitConvert0.Select()
		MaximizeBox = False
		FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		' Widths are fractions of the grid width. For an 800-pixel grid, column 0 gets 100,
		' columns 1 and 2 get 50, column 3 gets 67 (CInt of 66.67) and column 4 gets 80. Column 6
		' fills whatever is left.
		Grid1.Columns(0).Width = CInt(Grid1.Width / 8)
		Grid1.Columns(1).Width = CInt(Grid1.Width / 16)
		Grid1.Columns(2).Width = CInt(Grid1.Width / 16)
		Grid1.Columns(3).Width = CInt(Grid1.Width / 12)
		Grid1.Columns(4).Width = CInt(Grid1.Width / 10)
		Grid1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		' One row is added per model, so row i belongs to model i + 1, matching the m - 1 lookup
		' in IsLoadStepValid.
		Grid1.Rows.Add(ModelCount)
		' Columns 2, 5 and 6 are shaded gray. Of these, only columns 2 and 5 are made read-only in
		' the loop below.
		Grid1.Columns(5).DefaultCellStyle.BackColor = Color.LightGray
		Grid1.Columns(2).DefaultCellStyle.BackColor = Color.LightGray
		Grid1.Columns(6).DefaultCellStyle.BackColor = Color.LightGray
		Dim i As Integer
		For i = 0 To ModelCount - 1
			Grid1.Rows(i).Cells(0).Value = "Model " & CStr(i + 1)
			' Locked cell by cell, not by column, so that ticking column 1 or 4 can unlock one row.
			Grid1.Rows(i).Cells(2).ReadOnly = True
			Grid1.Rows(i).Cells(5).ReadOnly = True
		Next
		' CStr of a missing value gives an empty string. So any stored value other than "1",
		' including none at all, shows the license dialog and then copies the samples.
		If CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\NORLETEC eRCM Evaluator\", True).GetValue("LicenseAccept")) <> "1" Then
			My.Forms.LicenseForm.ShowDialog(Me)
			CopySampleFiles()
		End If
		ComboBox1.Items.Clear()
		' Item 0 is the number 100, while the rest are strings with group separators, such as
		' "1,000". Index 1 selects the 1,000 entry.
		ComboBox1.Items.Add(100)
		ComboBox1.Items.Add(Format(1000, "#,###"))
		ComboBox1.Items.Add(Format(10000, "##,###"))
		ComboBox1.Items.Add(Format(100000, "###,###"))
		ComboBox1.SelectedIndex = 1
		LoadRecentFiles()
		LoadRecentPlaces()
		ResetForm()
		Helpers.ApplyAtmPressure(Me, Helpers.Config.AtmPressure)
		' The flag is cleared before the command-line file is opened, so loading that file runs
		' with normal event behavior.
		_isLoading = False
		OpenCommandLineFile(".eef2", "eRCM Evaluator")
		AutomaticUpdater1.UpdateType = wyDay.Controls.UpdateType.Automatic
		' The handler is attached only after ResetForm and the command-line load, so cell values
		' written during startup do not trigger UpdateRowEditState.
		AddHandler Grid1.CellValueChanged, AddressOf UpdateRowEditState
		' The form is made fully opaque only once setup is finished, and the splash form is closed
		' after that.
		Opacity = 1
		My.Forms.SplashForm.Close()
	End Sub

	''' <summary>
	''' Copies four sample files from the application folder into a subfolder of the Personal
	''' folder, overwriting any copies already there. If any one source file is missing, nothing is
	''' copied and no message is shown. A failure while creating the folder or copying is reported
	''' in a message box, and files copied before the failure stay in place.
	''' </summary>
	Private Sub CopySampleFiles()
		' The array has five slots (upper bound 4), but only indexes 0 to 3 are filled and used.
		Dim files(4) As String
		Dim i As Integer
		Dim sourceDir, targetDir As String
		Dim msg As New NORLETEC_Message_Box.NORLETECMsgBox
		files(0) = "Sample.eef2"
		files(1) = "Test-1.rvf"
		files(2) = "Test-2.rvf"
		files(3) = "Base Model.rvf"
		sourceDir = My.Application.Info.DirectoryPath
		targetDir = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\NORLETEC Demo Files\eRCM Evaluator"
		Try
			For i = 0 To 3
				If Not File.Exists(sourceDir & "\" & files(i)) Then
					Exit Sub
				End If
			Next
			If Not Directory.Exists(targetDir) Then
				Directory.CreateDirectory(targetDir)
			End If
			For i = 0 To 3
				File.Copy(sourceDir & "\" & files(i), targetDir & "\" & files(i), True)
			Next
		Catch ex As Exception
			msg.Display("Failed to copy sample files to My Documents. The error is: " & ex.Message, MsgBoxStyle.OkOnly, "eRCM Evaluator", "", "Ok", "", Nothing, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Only the first argument after the executable path is used. It is unquoted and made absolute.
	''' If no file exists there, it is passed through the kernel's cleanup and checked again. The
	''' extension comparison ignores case, so ".EEF2" is accepted. Every failure ends in a message
	''' box instead of an exception.
	''' </summary>
	Private Sub OpenCommandLineFile(ByVal extension As String, ByVal appName As String)
		Dim fileName As String
		Dim msg As New NORLETEC_Message_Box.NORLETECMsgBox
		If Environment.GetCommandLineArgs().Count() > 1 Then
			fileName = Environment.GetCommandLineArgs()(1)
			Dim pos As Integer
			Try
				fileName = FirstKernel.RemoveDoubleQoutes(fileName)
				fileName = Path.GetFullPath(fileName)
				If Not File.Exists(fileName) Then
					fileName = FirstKernel.NORLETEC_InternetCleanup(fileName)
				End If
				If File.Exists(fileName) Then
					If String.Equals(Path.GetExtension(fileName).ToLower(), extension.ToLower()) Then
						' The form is reset before the path fields are set and the file is loaded,
						' so values from the previous state do not mix with the file's values.
						ResetForm()
						' _fileFolder gets the folder without its trailing backslash, and _filePath
						' gets the full path. Example: "C:\Data\a.eef2" gives "C:\Data".
						pos = fileName.LastIndexOf(Path.DirectorySeparatorChar)
						Helpers._fileFolder = Strings.Left(fileName, pos)
						Helpers._filePath = fileName
						LoadEvaluatorFile()
						AddRecentFile()
						AddRecentPlace()
					Else
						msg.Display("File is not an " & appName & " file.", MsgBoxStyle.OkOnly, "File Load Error", "", "Ok", "", Nothing, Nothing)
					End If
				Else
					msg.Display("File " & fileName & " not found.", MsgBoxStyle.OkOnly, "File Load Error", "", "Ok", "", Nothing, Nothing)
				End If
			Catch ex As Exception
				msg.Display("An error occurred trying to open the file. The message was: " & ex.Message, MsgBoxStyle.OkOnly, "File Load Error", "", "Ok", "", Nothing, Nothing)
			End Try
		End If
	End Sub

	Public Function ShortenPath(ByVal fullPath As String, ByVal maxLength As Long) As String
		Dim parts() As String
		Dim i As Integer
		Dim shortened As String
		' Len of a Nothing string is 0, so Nothing is returned unchanged.
		If Len(fullPath) <= maxLength Then
			shortened = fullPath
			ShortenPath = shortened
		Else
			shortened = fullPath
			parts = Split(fullPath, Path.DirectorySeparatorChar)
			' Middle folders become "..." one at a time, from left to right, until the path fits.
			' The first part (the drive) and the last part (the file name) are kept. Example:
			' "C:\Users\Projects\Documents\file.txt" (36 chars) with maxLength 30 becomes
			' "C:\...\...\Documents\file.txt" (29). If the path has fewer than three parts, the
			' loop never runs and the path is returned whole.
			For i = 1 To UBound(parts) - 1
				parts(i) = "..."
				shortened = Join(parts, Path.DirectorySeparatorChar)
				If Len(shortened) <= maxLength Then
					Exit For
				End If
			Next
			' If no replacement makes the path fit, every middle folder has become "..." and the
			' result can still be longer than maxLength. For example, a long file name alone can
			' exceed the limit.
			ShortenPath = shortened
		End If
	End Function

	''' <summary>
	''' Each control gets its starting value, unit type, display and base unit, number format,
	''' locked-unit color and allowed range. Controls 0 to 3 are gauge pressures up to 5000 or
	''' 10000. Controls 4 and 5 are speeds from 0 to 2400. Controls 6 and 7 are percentages from 0
	''' to 150 starting at 100. Controls 8 to 21 are temperatures from -40 to 200, of which 20 and
	''' 21 start at 80. Control 22 is an absolute pressure, and control 23 gets only QuickSet.
	''' </summary>
	Private Sub ConfigureUnitConverters()
		UnitConvert0.QuickSet(0, UnitConversion.UnitTypeEnum.TypePressure, "psiG", "psiG", "#0.000", Color.PeachPuff)
		UnitConvert0.Min = -15
		UnitConvert0.Max = 5000
		UnitConvert0.LockedUnitBackColor = Color.PeachPuff
		UnitConvert1.QuickSet(0, UnitConversion.UnitTypeEnum.TypePressure, "psiG", "psiG", "#0.000", Color.PeachPuff)
		UnitConvert1.Min = -15
		UnitConvert1.Max = 5000
		UnitConvert1.LockedUnitBackColor = Color.PeachPuff
		UnitConvert2.QuickSet(0, UnitConversion.UnitTypeEnum.TypePressure, "psiG", "psiG", "#0.000", Color.PeachPuff)
		UnitConvert2.Min = -15
		UnitConvert2.Max = 10000
		UnitConvert2.LockedUnitBackColor = Color.PeachPuff
		UnitConvert3.QuickSet(0, UnitConversion.UnitTypeEnum.TypePressure, "psiG", "psiG", "#0.000", Color.PeachPuff)
		UnitConvert3.Min = -15
		UnitConvert3.Max = 10000
		UnitConvert3.LockedUnitBackColor = Color.PeachPuff
		UnitConvert4.QuickSet(0, UnitConversion.UnitTypeEnum.TypeSpeed, "RPM", "RPM", "#0.000", Color.PeachPuff)
		UnitConvert4.Min = 0
		UnitConvert4.Max = 2400
		UnitConvert4.LockedUnitBackColor = Color.PeachPuff
		UnitConvert5.QuickSet(0, UnitConversion.UnitTypeEnum.TypeSpeed, "RPM", "RPM", "#0.000", Color.PeachPuff)
		UnitConvert5.Min = 0
		UnitConvert5.Max = 2400
		UnitConvert5.LockedUnitBackColor = Color.PeachPuff
		UnitConvert6.Min = 0
		UnitConvert6.Max = 150
		UnitConvert6.QuickSet(100, UnitConversion.UnitTypeEnum.TypePercent, "%", "%", "#0.000", Color.PeachPuff)
		UnitConvert6.LockedUnitBackColor = Color.PeachPuff
		UnitConvert6.ReturnValue = 100
		UnitConvert7.Min = 0
		UnitConvert7.Max = 150
		UnitConvert7.QuickSet(100, UnitConversion.UnitTypeEnum.TypePercent, "%", "%", "#0.000", Color.PeachPuff)
		UnitConvert7.LockedUnitBackColor = Color.PeachPuff
		UnitConvert7.ReturnValue = 100
		UnitConvert8.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert8.Min = -40
		UnitConvert8.Max = 200
		UnitConvert8.LockedUnitBackColor = Color.PeachPuff
		UnitConvert9.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert9.Min = -40
		UnitConvert9.Max = 200
		UnitConvert9.LockedUnitBackColor = Color.PeachPuff
		UnitConvert10.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert10.Min = -40
		UnitConvert10.Max = 200
		UnitConvert10.LockedUnitBackColor = Color.PeachPuff
		UnitConvert11.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert11.Min = -40
		UnitConvert11.Max = 200
		UnitConvert11.LockedUnitBackColor = Color.PeachPuff
		UnitConvert12.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert12.Min = -40
		UnitConvert12.Max = 200
		UnitConvert12.LockedUnitBackColor = Color.PeachPuff
		UnitConvert13.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert13.Min = -40
		UnitConvert13.Max = 200
		UnitConvert13.LockedUnitBackColor = Color.PeachPuff
		UnitConvert14.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert14.Min = -40
		UnitConvert14.Max = 200
		UnitConvert14.LockedUnitBackColor = Color.PeachPuff
		UnitConvert15.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert15.Min = -40
		UnitConvert15.Max = 200
		UnitConvert15.LockedUnitBackColor = Color.PeachPuff
		UnitConvert16.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert16.Min = -40
		UnitConvert16.Max = 200
		UnitConvert16.LockedUnitBackColor = Color.PeachPuff
		UnitConvert17.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert17.Min = -40
		UnitConvert17.Max = 200
		UnitConvert17.LockedUnitBackColor = Color.PeachPuff
		UnitConvert18.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert18.Min = -40
		UnitConvert18.Max = 200
		UnitConvert18.LockedUnitBackColor = Color.PeachPuff
		UnitConvert19.QuickSet(0, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert19.Min = -40
		UnitConvert19.Max = 200
		UnitConvert19.LockedUnitBackColor = Color.PeachPuff
		UnitConvert20.QuickSet(80, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert20.Min = -40
		UnitConvert20.Max = 200
		UnitConvert20.LockedUnitBackColor = Color.PeachPuff
		UnitConvert21.QuickSet(80, UnitConversion.UnitTypeEnum.TypeTemperature, "° F", "° F", "#0.000", Color.PeachPuff)
		UnitConvert21.Min = -40
		UnitConvert21.Max = 200
		UnitConvert21.LockedUnitBackColor = Color.PeachPuff
		UnitConvert22.QuickSet(0, UnitConversion.UnitTypeEnum.TypeAbsPressure, "psiA", "psiA", "#0.000", Color.PeachPuff)
		UnitConvert22.Min = -999999
		UnitConvert22.Max = 999999
		UnitConvert22.LockedUnitBackColor = Color.PeachPuff
		UnitConvert23.QuickSet(0, UnitConversion.UnitTypeEnum.TypeFlowRate, "MMscfd", "MMscfd", "#0.000", Color.PeachPuff)
	End Sub

	''' <summary>
	''' Strips the gauge or absolute suffix from UnitConvert1's display unit, ignoring case. "psiG"
	''' and "psiA" become "psi", a unit ending in "VAC" loses those three characters, and any other
	''' unit is returned unchanged.
	''' </summary>
	Private Function GetBaseUnitName() As String
		If Strings.Right(UnitConvert1.DisplayUnit, 1).ToUpper() = "G" Or Strings.Right(UnitConvert1.DisplayUnit, 1).ToUpper() = "A" Then
			GetBaseUnitName = UnitConvert1.DisplayUnit.Substring(0, UnitConvert1.DisplayUnit.Length - 1)
		ElseIf Strings.Right(UnitConvert1.DisplayUnit, 3).ToUpper() = "VAC" Then
			GetBaseUnitName = UnitConvert1.DisplayUnit.Substring(0, UnitConvert1.DisplayUnit.Length - 3)
		Else
			GetBaseUnitName = UnitConvert1.DisplayUnit
		End If
	End Function

	''' <summary>
	''' VB array bounds are upper bounds, so each per-model array has ModelCount + 1 slots, indexed
	''' 0 to ModelCount. This allows the 1-based model number m used by IsLoadStepValid. The stage
	''' arrays hold seven entries, indexed 0 to 6.
	''' </summary>
	Private Sub AllocateArrays()
		Helpers.Config.Models = New Helpers.Model(ModelCount) {}
		Dim i As Long
		For i = 0 To ModelCount
			Helpers.Config.Models(i).ViewerFile = New Char(512) {}
			Helpers.Config.Models(i).SecondaryViewerFile = New Char(512) {}
		Next
		Helpers.Config.StageTemperatureUnits = New Helpers.CharBuffer(6) {}
		Dim j As Integer
		For j = 0 To 6
			Helpers.Config.StageTemperatureUnits(j).Data = New Char(512) {}
		Next
		Helpers.Config.StageTemperatures = New Helpers.FloatPair(6) {}
		Helpers.Config.TotalFlow = New Double(ModelCount) {}
		Helpers.Config.CoveredPoints = New Integer(ModelCount) {}
		Helpers.Config.StepDownSuction = New Boolean(ModelCount) {}
		Helpers.Config.IgnoreSafeSpeed = New Boolean(ModelCount) {}
		Helpers.Config.FixedLoadStep = New Integer(ModelCount) {}
		Helpers.Config.ModelEvaluated = New Boolean(ModelCount) {}
		Helpers.Config.LowestSuction = New Single(ModelCount) {}
		Helpers.Config.SuctionPressureUnit = New Char(10) {}
		Helpers.Config.DischargePressureUnit = New Char(10) {}
		Helpers.Config.AmbientTemperatureUnit = New Char(10) {}
		Helpers.Config.PressureDifferenceUnit = New Char(10) {}
		Helpers.Config.FlowUnit = New Char(10) {}
	End Sub

	Private Sub OpenWebsite(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
		' Process.Start is given the address, which opens it with the system's default handler.
		System.Diagnostics.Process.Start("http://www.compressor-vendor.example/")
	End Sub

	Private Sub ShowAbout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
		Dim c As New AboutForm
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
		' explicitly.
		c.ShowDialog()
		c.Dispose()
	End Sub

	''' <summary>
	''' Leaving the grid restores its designed height and hides the collapse button, except while
	''' the form is still loading.
	''' </summary>
	Private Sub RestoreGridHeight(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Leave
		If _isLoading = True Then Exit Sub
		Grid1.Height = _gridHeight
		cmdCollapseGrid.Visible = False
	End Sub

	''' <summary>
	''' This handler, CollapseGridOnMouseClick and RestoreGridHeight perform the same restore, so a
	''' change to the collapse behavior must be made in all three.
	''' </summary>
	Private Sub CollapseGridOnColumnHeaderDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid1.ColumnHeaderMouseDoubleClick
		Grid1.Height = _gridHeight
		cmdCollapseGrid.Visible = False
	End Sub

	Private Sub CollapseGridOnGridDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid1.MouseDoubleClick
		' Mono never raises ColumnHeaderMouseDoubleClick: a double click on the header row collapses here.
		If Grid1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.ColumnHeader Then CollapseGridOnMouseClick(sender, e)
	End Sub

	Private Sub CollapseGridOnMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Grid1.Height = _gridHeight
		cmdCollapseGrid.Visible = False
	End Sub

	Private Sub ExpandGridOnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseClick
		' The grid only grows when it is at or below its designed height, so repeated clicks do
		' not stack. For example, a 200-pixel grid with a 150-pixel report becomes 350, and the
		' next click sees 350 > 200 and leaves it unchanged.
		If Grid1.Height <= _gridHeight Then
			cmdCollapseGrid.Visible = True
			Grid1.Height = Grid1.Height + txtReport.Height
		End If
	End Sub

	Private Sub ShowCompressorResources(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompRes.Click
		' Setting TopMost to True and then False brings the open window to the front without
		' leaving it always on top.
		If _mainResources.Visible Then
			_mainResources.TopMost = True
			_mainResources.TopMost = False
		Else
			_mainResources = New Compressor_Resources.frmCompressorResourcesMain
			' The new window is centered over the main form. For example, a main form at X = 100
			' and 800 wide, with a child 400 wide, gives X = 100 + (800 - 400) / 2 = 300.
			_mainResources.Location = New Point(Me.Location.X + (Me.Width - _mainResources.Width) / 2, Me.Location.Y + (Me.Height - _mainResources.Height) / 2)
			_mainResources.Show()
		End If
	End Sub

	Private Function RandomBetween(ByVal min As Single, ByVal max As Single) As Single
		' Rnd returns a value in [0, 1), so the result lies in [min, max). For example, with min
		' 10, max 20 and Rnd 0.25, the result is 12.5.
		RandomBetween = min + Rnd() * (max - min)
	End Function

	''' <summary>
	''' m is the 1-based model number, and its grid row is m - 1. Only a load step above the
	''' kernel's count is rejected. -1 always passes, and so does any value in special
	''' mode.
	''' </summary>
	Private Function IsLoadStepValid(ByVal m As Integer) As Boolean
		Dim c As New NORLETEC_Message_Box.NORLETECMsgBox

		If Helpers.Config.SpecialMode = True Then
			IsLoadStepValid = True
		ElseIf Helpers.Config.FixedLoadStep(m) = -1 Then
			IsLoadStepValid = True
		ElseIf Helpers.Config.FixedLoadStep(m) > FirstKernel.NumberOfLoadSteps Then
			' The message shows the resource text, followed by the column 6 value from the model's
			' grid row, before False is returned.
			c.Display(Helpers._resources.GetString("sBadFixedLS") & vbCrLf & vbCrLf & Grid1(6, m - 1).Value, MsgBoxStyle.OkOnly, Helpers._resources.GetString("sMsgBoxTitle"), "", Helpers._resources.GetString("sOk"), "", Nothing, Nothing)
			IsLoadStepValid = False
		Else
			IsLoadStepValid = True
		End If
	End Function
End Class
