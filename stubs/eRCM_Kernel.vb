' Plain stand-in for the compressor model kernel. It reads a viewer file in the stand-in's own text
' format (key = value lines, # starts a comment; keys Stages, AtmPressure, BasePressure,
' BaseTemperatureR, Z, SpecificGravity, MoleWeight, RatedBHP, Displacement, Range, StageTemperaturesN,
' LoadStepN) and computes one operating point (psig, deg F, rpm) with:
'   n stages, atm = station pressure, Pb/Tb = flow base (psia, deg R), c = load step clearance / 100, k = 1.3
'   r    = ((Pd + atm) / (Ps + atm)) ^ (1 / n)
'   VE   = 1 - c * (r ^ (1 / k) - 1)
'   flow = Displacement * rpm * 1440 * VE * ((Ps + atm) / Pb) * (Tb / (Ts1 + 459.67)) / 1e6      [MMscfd]
'   BHP  = 0.0857 * flow * 1e6 / 1440 * k / (k - 1) * (r ^ ((k - 1) / k) - 1) * Sum over stages (Ts_i + 459.67) / 520
'   max allowed BHP = RatedBHP * rpm / RpmMax * rated torque
' Error bits: 1 VE <= 0 or Pd below Ps, 2 Ps outside Range, 4 Pd outside Range, 8 no file or no such
' load step, 4194304 rpm above RpmMax.
Namespace eRCM_Kernel
    Public Class eRCM_KernelControl
        Private Const K As Double = 1.3, SafeSpeed As Integer = 4194304
        Private Shared _license As String

        Private _file As String = ""
        Private _valid As Boolean
        Private _stages As Integer
        Private _fileAtm, _fileBaseP, _fileBaseT, _z, _sg, _mw, _rated, _displacement As Double
        Private _range(7) As Double
        Private _stageTemps(,) As Double
        Private ReadOnly _stepNames As New List(Of String), _stepClearances As New List(Of Double)
        ' Operating point and settings.
        Private _atm, _baseP, _baseT, _ps, _pd, _rpm, _ambient, _torque, _maxBhp, _flow, _bhp As Double
        Private _ts(6) As Double
        Private _errors, _gasCount, _pinRevDegree As Integer
        Private _only As Double
        Private _analysis As Double()

        Public Shared Sub SetLicense(ByVal key As String)
            _license = key
        End Sub

        Public Function KernelVersion() As String
            Return "Stand-in kernel " & GetType(eRCM_KernelControl).Assembly.GetName().Version.ToString()
        End Function

        Public Sub NORLETEC_Only(ByVal value As Double)
            _only = value
        End Sub

        Public Sub NORLETEC_SetPinRevUserDegree(ByVal degree As Integer)
            _pinRevDegree = degree
        End Sub

        Public Function RemoveDoubleQoutes(ByVal text As String) As String
            Return text.Trim().Trim(""""c)
        End Function

        ' A file URL (also after Path.GetFullPath has put a folder before it) or %20-escaped path to a plain path.
        Public Function NORLETEC_InternetCleanup(ByVal text As String) As String
            Dim i As Integer = text.IndexOf("file:", StringComparison.OrdinalIgnoreCase)
            If i >= 0 Then
                text = text.Substring(i + 5).TrimStart("/"c, "\"c)
                If IO.Path.DirectorySeparatorChar = "/"c Then text = "/" & text
            End If
            Return Uri.UnescapeDataString(text)
        End Function

        Public Property eRCMViewerFilename As String
            Get
                Return _file
            End Get
            Set(ByVal value As String)
                ACI_LoadData(value)
            End Set
        End Property

        Public Sub ACI_SetNumGas(ByVal count As Integer)
            _gasCount = count
        End Sub

        Public Sub ACI_LoadData(ByVal fileName As String)
            _file = fileName
            _valid = False
            _stages = 0
            _stepNames.Clear()
            _stepClearances.Clear()
            Try
                Dim keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each line As String In IO.File.ReadAllLines(fileName)
                    line = line.Split("#"c)(0)
                    Dim eq As Integer = line.IndexOf("="c)
                    If eq > 0 Then keys(line.Substring(0, eq).Trim()) = line.Substring(eq + 1).Trim()
                Next
                Dim stages As Integer = CInt(Num(keys("Stages")))
                If stages < 1 OrElse stages > 6 Then Return
                _fileAtm = Num(keys("AtmPressure"))
                _fileBaseP = Num(keys("BasePressure"))
                _fileBaseT = Num(keys("BaseTemperatureR"))
                _z = Num(keys("Z"))
                _sg = Num(keys("SpecificGravity"))
                _mw = Num(keys("MoleWeight"))
                _rated = Num(keys("RatedBHP"))
                _displacement = Num(keys("Displacement"))
                Dim range As String() = keys("Range").Split(","c)
                If range.Length <> 8 Then Return
                For i As Integer = 0 To 7
                    _range(i) = Num(range(i))
                Next
                ReDim _stageTemps(stages, 1)
                For s As Integer = 1 To stages
                    Dim t As String() = keys("StageTemperatures" & s).Split(","c)
                    If t.Length <> 2 Then Return
                    _stageTemps(s, 0) = Num(t(0))
                    _stageTemps(s, 1) = Num(t(1))
                Next
                While keys.ContainsKey("LoadStep" & (_stepNames.Count + 1))
                    Dim v As String = keys("LoadStep" & (_stepNames.Count + 1))
                    Dim comma As Integer = v.LastIndexOf(","c)
                    If comma < 1 Then Return
                    _stepClearances.Add(Num(v.Substring(comma + 1)) / 100)
                    _stepNames.Add(v.Substring(0, comma).Trim())
                End While
                If _stepNames.Count = 0 OrElse _fileBaseP <= 0 OrElse _range(5) <= 0 Then Return
                _stages = stages
                _valid = True
                ACI_SetupUnit()
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is KeyNotFoundException OrElse TypeOf ex Is FormatException _
                    OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException _
                    OrElse TypeOf ex Is NotSupportedException
                ' An unreadable or malformed file leaves the kernel without a valid file.
            Finally
                If Not _valid Then
                    _stepNames.Clear()
                    _stepClearances.Clear()
                End If
            End Try
        End Sub

        Private Shared Function Num(ByVal text As String) As Double
            Return Double.Parse(text.Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
        End Function

        Public ReadOnly Property IsFileValid As Boolean
            Get
                Return _valid
            End Get
        End Property

        Public ReadOnly Property SuccessfulFileLoad As Boolean
            Get
                Return _valid
            End Get
        End Property

        ' Puts the operating point back to the file's values: lowest Ps and Pd, top speed, lowest stage temperatures.
        Public Sub ACI_SetupUnit()
            If Not _valid Then Return
            _atm = _fileAtm
            _baseP = _fileBaseP
            _baseT = _fileBaseT
            _ps = _range(0)
            _pd = _range(2)
            _rpm = _range(5)
            For s As Integer = 1 To _stages
                _ts(s) = _stageTemps(s, 0)
            Next
            _torque = 1
            _maxBhp = _rated
            _errors = 0
        End Sub

        Public ReadOnly Property NumberOfStages As Integer
            Get
                Return _stages
            End Get
        End Property

        Public ReadOnly Property NumberOfLoadSteps As Integer
            Get
                Return _stepNames.Count
            End Get
        End Property

        Public Function LoadStepName(ByVal loadStep As Integer) As String
            Return If(loadStep >= 1 AndAlso loadStep <= _stepNames.Count, _stepNames(loadStep - 1), "")
        End Function

        Public ReadOnly Property AtmPress As Double
            Get
                Return _atm
            End Get
        End Property

        Public ReadOnly Property ACI_FrameBasePressAbsForFlow As Double
            Get
                Return _fileBaseP
            End Get
        End Property

        Public ReadOnly Property ACI_FrameBaseTempRForFlow As Double
            Get
                Return _fileBaseT
            End Get
        End Property

        ' item 15/16/17: Z, specific gravity, mole weight.
        Public Function StageInfo(ByVal stage As Integer, ByVal item As Integer) As Double
            Select Case item
                Case 15 : Return _z
                Case 16 : Return _sg
                Case 17 : Return _mw
            End Select
            Return 0
        End Function

        ' item 1..8: Ps min/max, Pd min/max, rpm min/max, torque min/max; 11/12: the stage's suction temperature min/max.
        Public Function RangeInfo(ByVal stage As Integer, ByVal item As Integer) As Double
            If item >= 1 AndAlso item <= 8 Then Return _range(item - 1)
            If (item = 11 OrElse item = 12) AndAlso stage >= 1 AndAlso stage <= _stages Then Return _stageTemps(stage, item - 11)
            Return 0
        End Function

        Public Function ACI_GasDataGasAnalysis(ByVal stage As Integer) As Double()
            Return {_z, _sg, _mw}
        End Function

        Public Sub ACI_SetupAGA8(ByVal analysis As Double(), ByVal mode As Integer)
            _analysis = analysis
        End Sub

        Public Sub ACI_ChangeBaseConditions(ByVal pressurePsia As Double, ByVal temperatureR As Double)
            _baseP = pressurePsia
            _baseT = temperatureR
        End Sub

        Public Sub ACI_SetStationATMPressure(ByVal pressurePsia As Double)
            _atm = pressurePsia
        End Sub

        Public Sub ACI_ChangeSuctTempF(ByVal temperatureF As Double, ByVal stage As Integer, ByVal keep As Boolean)
            If stage >= 1 AndAlso stage <= 6 Then _ts(stage) = temperatureF
        End Sub

        Public Sub ACI_SetStageDataBaseTs(ByVal stage As Integer, ByVal temperatureF As Double)
            ACI_ChangeSuctTempF(temperatureF, stage, True)
        End Sub

        ' Gas cooled after a stage is the next stage's suction gas.
        Public Sub ACI_SetStageDataGasCooledTempF(ByVal stage As Integer, ByVal temperatureF As Double)
            ACI_ChangeSuctTempF(temperatureF, stage + 1, True)
        End Sub

        Public Sub ACI_ChangeAmbientTempF(ByVal temperatureF As Double)
            _ambient = temperatureF
        End Sub

        Public Sub ACI_ChangeSpeed(ByVal rpm As Double)
            _rpm = rpm
        End Sub

        Public Function ACI_CurrentRPM() As Double
            Return _rpm
        End Function

        Public Sub ACI_ChangeOperatingConditionsTs1Ps1PdN(ByVal ts1 As Double, ByVal ps1 As Double, ByVal pd As Double)
            _ts(1) = ts1
            _ps = ps1
            _pd = pd
        End Sub

        Public Sub ChangeOpCondition(ByVal ps As Double, ByVal pd As Double, ByVal rpm As Double, ByVal ts1 As Double, ByVal ts2 As Double,
                                     ByVal ts3 As Double, ByVal ts4 As Double, ByVal ts5 As Double, ByVal ts6 As Double)
            _ps = ps
            _pd = pd
            _rpm = rpm
            _ts = {0, ts1, ts2, ts3, ts4, ts5, ts6}
        End Sub

        ' The stand-in takes a load step's clearance and pressures when it calculates that step.
        Public Sub ACI_ImplementLoadStepClrs(ByVal loadStep As Integer)
        End Sub

        Public Sub ACI_ImplementLoadStepPressures(ByVal loadStep As Integer)
        End Sub

        Public Sub ACI_SetErrorsFound(ByVal errors As Integer)
            _errors = errors
        End Sub

        Public Function ACI_ErrorsFound() As Integer
            Return _errors
        End Function

        Public Sub ACI_SetFrameRatedTorque(ByVal fraction As Double)
            _torque = fraction
        End Sub

        Public Function ACI_FindMaxAllowedBHP(ByVal rpm As Double) As Double
            Return If(_valid, _rated * rpm / _range(5) * _torque, 0)
        End Function

        Public Sub ACI_SetFrameMaxAllowedBHP(ByVal bhp As Double)
            _maxBhp = bhp
        End Sub

        Public Function ACI_FrameMaxAllowedBHP() As Double
            Return _maxBhp
        End Function

        Public Sub ACI_CalcSinglePoint(ByVal loadStep As Integer, ByVal driveGlc As Boolean, ByVal detailed As Boolean)
            _errors = _errors Or Calculate(loadStep, _flow, _bhp)
        End Sub

        Public Function ACI_SinglePointUnitBHP() As Double
            Return _bhp
        End Function

        Public Function ACI_SinglePointUnitFlow() As Double
            Return _flow
        End Function

        ' The load step from firstStep (below 1: the first) to lastStep (below 1: the last) with the most
        ' flow, no error but the safe-speed one (the same for every step, left to the caller) and BHP under
        ' the frame's maximum; -1 when none. criterion is not used by the stand-in.
        Public Function FindOptimalLoadStep(ByVal criterion As Integer, ByVal firstStep As Integer, ByVal lastStep As Integer) As Integer
            Dim best As Integer = -1, bestFlow As Double = Double.MinValue, flow, bhp As Double
            For ls As Integer = Math.Max(firstStep, 1) To If(lastStep < 1, _stepNames.Count, Math.Min(lastStep, _stepNames.Count))
                If (Calculate(ls, flow, bhp) And Not SafeSpeed) = 0 AndAlso bhp < _maxBhp AndAlso flow > bestFlow Then
                    best = ls
                    bestFlow = flow
                End If
            Next
            Return best
        End Function

        Private Function Calculate(ByVal loadStep As Integer, ByRef flow As Double, ByRef bhp As Double) As Integer
            flow = 0
            bhp = 0
            If Not _valid OrElse loadStep < 1 OrElse loadStep > _stepNames.Count Then Return 8
            Dim ps As Double = _ps + _atm, pd As Double = _pd + _atm
            Dim r As Double = (pd / ps) ^ (1 / _stages)
            Dim ve As Double = 1 - _stepClearances(loadStep - 1) * (r ^ (1 / K) - 1)
            Dim errors As Integer = 0
            If Not (ve > 0 AndAlso r >= 1) Then
                errors = 1
            Else
                flow = _displacement * _rpm * 1440 * ve * (ps / _baseP) * (_baseT / (_ts(1) + 459.67)) / 1000000.0
                Dim temperatures As Double = 0
                For s As Integer = 1 To _stages
                    temperatures += (_ts(s) + 459.67) / 520
                Next
                bhp = 0.0857 * flow * 1000000.0 / 1440 * K / (K - 1) * (r ^ ((K - 1) / K) - 1) * temperatures
            End If
            If _ps < _range(0) OrElse _ps > _range(1) Then errors = errors Or 2
            If _pd < _range(2) OrElse _pd > _range(3) Then errors = errors Or 4
            If _rpm > _range(5) Then errors = errors Or SafeSpeed
            Return errors
        End Function
    End Class
End Namespace
