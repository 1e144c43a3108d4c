Imports System.IO
Imports Evaluator

''' <summary>File, recent lists, copy, print and exit.</summary>
Public Class FileTests
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "evaluator-files-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Private Function Viewer(ByVal name As String) As String
        Dim file As String = Path.Combine(Folder, name & ".rvf")
        IO.File.WriteAllText(file, "Stages=1" & vbLf & "AtmPressure=14.696" & vbLf & "BasePressure=14.696" & vbLf & "BaseTemperatureR=519.67" & vbLf &
            "Z=1" & vbLf & "SpecificGravity=0.6" & vbLf & "MoleWeight=17" & vbLf & "RatedBHP=1000" & vbLf & "Displacement=0.35" & vbLf &
            "Range=50,300,400,1200,900,1200,0.9,1" & vbLf & "StageTemperatures1=60,120" & vbLf & "LoadStep1=Closed,8" & vbLf & "LoadStep2=Open,20")
        Return file
    End Function

    Private Shared Function Start(Optional ByVal fresh As Boolean = True) As MainForm
        If fresh Then FreshRegistry()
        AnswerMessage(New List(Of String))
        Dim main As MainForm = Evaluator.My.MyProject.Forms.MainForm
        main.Show()
        Return main
    End Function

    Private Shared Function Field(ByVal main As MainForm, ByVal name As String) As Object
        Return GetType(MainForm).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main)
    End Function

    Private Shared Sub Invoke(ByVal main As MainForm, ByVal name As String)
        GetType(MainForm).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing)
    End Sub

    <Fact>
    Public Sub SavedProjectReopensFromRecentFilesAfterRestart()
        RunOnSta(Sub()
                     Dim main As MainForm = Start(), a As String = Viewer("a"), b As String = Viewer("b"), saved As String = Path.Combine(Folder, "p.eef2")
                     main.Grid1(0, 0).Value = "Alpha"
                     With Helpers.Config
                         .Tokens(1).Delimiters = a.ToCharArray() : .Tokens(2).Delimiters = b.ToCharArray() : .Tokens(1).Quotes = b.ToCharArray()
                         .Enabled(1) = True : .Weights(1) = 75 : .Selected(2) = True : .Counts(1) = 2 : .IsValid = True : .Width = 13.5F
                     End With
                     main.UnitConvert0.ReturnValue = 60 : main.UnitConvert8.ReturnValue = 70 : main.ComboBox1.SelectedIndex = 3
                     main.mnuMetric.PerformClick()
                     AnswerFileDialog(saved)
                     main.mnuSaveFileAs.PerformClick()
                     main.Close()
                     main = Start(False)
                     Assert.True(main.mnuRecent1.Available)
                     Assert.Equal(saved, main.mnuRecent1.Text)
                     main.mnuRecent1.PerformClick()
                     Assert.Equal({"Alpha", True, "75.0", False, True, "Open", a}, Enumerable.Range(0, 7).Select(Function(c) main.Grid1(c, 0).Value))
                     Assert.Equal({"Model 2", True, b}, {main.Grid1(0, 1).Value, main.Grid1(3, 1).Value, main.Grid1(6, 1).Value})
                     Assert.Equal({"barG", "° C"}, {main.UnitConvert0.DisplayUnit, main.UnitConvert8.DisplayUnit})
                     Assert.Equal({60.0F, 70.0F}, {main.UnitConvert0.ReturnValue, main.UnitConvert8.ReturnValue})
                     Assert.Equal(3, main.ComboBox1.SelectedIndex)
                     Assert.True(Helpers.Config.IsValid)
                     Assert.Equal(b, New String(Helpers.Config.Tokens(1).Quotes))
                     Assert.Equal(13.5F, main.UnitConvert0.AtmPressure)
                     Assert.EndsWith(saved, main.Text)
                     main.Close()
                 End Sub)
    End Sub
End Class
