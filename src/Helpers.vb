''' <summary>
''' Keeps process-wide state and Windows Forms helpers: the shared Config structure, a resource
''' manager for translated text, and the current file path and folder. SetDoubleBuffered uses
''' reflection to switch a grid's protected DoubleBuffered property. ApplyAtmPressure walks a
''' control tree depth-first and pushes one atmospheric pressure into every UnitConvert control it
''' reaches whose display unit type is pressure or flow rate.
''' </summary>
Module Helpers

    Public Const ModelCount As Integer = 50

    ''' <summary>
    ''' Configuration is a structure, so assigning Config copies its scalar fields while its arrays
    ''' remain shared references.
    ''' </summary>
    Public Config As Configuration

    ''' <summary>
    ''' Resources are looked up under the base name eRCM_Evaluator.Translate in the running
    ''' assembly, so the embedded resource file must keep that name.
    ''' </summary>
    Public _resources As New System.Resources.ResourceManager("eRCM_Evaluator.Translate", Reflection.Assembly.GetExecutingAssembly)
    Public _filePath As String
    Public _fileFolder As String

    Public Structure FloatPair
        Dim Minimum As Single
        Dim Maximum As Single

    End Structure
    Structure CharBuffer
        Dim Data() As Char
    End Structure
    Structure Model
        Dim ViewerFile() As Char
        Dim SecondaryViewerFile() As Char
        Dim Name As String
    End Structure

    Public Structure Configuration
        Dim Models() As Model
        Dim SuctionPressure As FloatPair
        Dim DischargePressure As FloatPair
        Dim SuctionPressureUnit() As Char
        Dim DischargePressureUnit() As Char
        Dim Speed As FloatPair
        Dim Torque As FloatPair
        Dim StageTemperatures As FloatPair()
        Dim StageTemperatureUnits As CharBuffer()
        Dim MaxPressureDifference As Single
        Dim PressureDifferenceUnit() As Char
        Dim AmbientTemperature As FloatPair
        Dim AmbientTemperatureUnit() As Char
        Dim PointCountIndex As Integer
        Dim AtmPressure As Single
        Dim BasePressure As Single
        Dim BaseTemperature As Single
        Dim PressureUnit As String
        Dim TotalFlow() As Double
        Dim CoveredPoints() As Integer
        Dim ModelEvaluated() As Boolean
        Dim RandomSeed As Single
        Dim StepDownSuction() As Boolean
        Dim FixedLoadStep() As Integer
        Dim IgnoreSafeSpeed() As Boolean
        Dim LowestSuction() As Single
        Dim FlowUnit() As Char
        Dim SpecialMode As Boolean
    End Structure

    Public Sub SetDoubleBuffered(ByVal dgv As System.Windows.Forms.DataGridView, ByVal setting As Boolean)
        Dim dgvType As Type = dgv.[GetType]()
        ' NonPublic is required because DoubleBuffered is protected on Control and is not visible
        ' through a public lookup.
        Dim pi As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pi.SetValue(dgv, setting, Nothing)
    End Sub

    Public Sub ApplyAtmPressure(ByVal parentControl As System.Windows.Forms.Control, ByVal pressure As Single)
        Dim i As Integer
        For i = 0 To parentControl.Controls.Count - 1 'Loop through each control
            ' The Is GetType test matches the exact type only, so a class derived from UnitConvert
            ' is not updated and is searched as a container instead.
            If parentControl.Controls(i).GetType Is GetType(UnitConversion.UnitConvert) Then 'if it is a dunits control
                With CType(parentControl.Controls(i), UnitConversion.UnitConvert) 'cast as dunits control
                    ' Flow rate is included alongside pressure because the control's flow
                    ' conversion also depends on atmospheric pressure.
                    If .DisplayUnitType = UnitConversion.UnitTypeEnum.TypePressure Or .DisplayUnitType = UnitConversion.UnitTypeEnum.TypeFlowRate Then
                        .AtmPressure = pressure
                    End If
                End With
            ElseIf (parentControl.Controls(i).Controls.Count > 0) Then
                ' examine the controls inside this control 
                ApplyAtmPressure(parentControl.Controls(i), pressure)
            End If
        Next i
    End Sub

End Module
