' Small working replacement for the unit-conversion control library: a value box and a unit list that
' hold one quantity of a unit type and show it in the chosen unit, plus the same conversions for code.
Namespace UnitConversion
    Public Enum UnitTypeEnum
        TypePressure
        TypeAbsPressure
        TypeTemperature
        TypeFlowRate
        TypeSpeed
        TypePercent
        TypeDistance
    End Enum

    Public Class UnitConvert
        Inherits UserControl

        ' A unit converts to its type's base unit (psia, deg R, MMscfd at the control's flow base, RPM, %, in)
        ' as base = value * Factor + Offset; Mode 1 gauge (+ atm), 2 vacuum (atm - value), 3 metric
        ' standard volume (at 14.69595 psia and 518.67 deg R).
        Private Class Unit
            Public Name As String, Factor, Offset As Double, Mode As Integer
        End Class

        Private Shared ReadOnly Units As New Dictionary(Of UnitTypeEnum, List(Of Unit))

        Shared Sub New()
            Add(UnitTypeEnum.TypePressure, "psiG:1::1|psiA:1|kPaG:0.1450377::1|kPaA:0.1450377|MPaG:145.0377::1|MPaA:145.0377|" &
                "barG:14.50377::1|barA:14.50377|bar:14.50377|Kgf/cm²G:14.22334::1|Kgf/cm²A:14.22334|oz/in²G:0.0625::1|oz/in²A:0.0625|" &
                "inHgG:0.4911541::1|inHgVac:0.4911541::2|inH2OG:0.03612729::1|inH2OVac:0.03612729::2|mmHgG:0.01933678::1|" &
                "mmHgVac:0.01933678::2|cmHgG:0.1933678::1|cmHgVac:0.1933678::2|Atm:14.69595")
            Units(UnitTypeEnum.TypeAbsPressure) = Units(UnitTypeEnum.TypePressure).Where(Function(u) u.Mode <> 1).ToList()
            Add(UnitTypeEnum.TypeTemperature, "° F:1:459.67|° C:1.8:491.67|° R:1|K:1.8")
            Add(UnitTypeEnum.TypeFlowRate, "MMscfd:1|Mscfd:0.001|MMscmd:1::3|Mscmd:0.001::3|m³/d:0.000001::3")
            Add(UnitTypeEnum.TypeSpeed, "RPM:1|rad/s:9.549297")
            Add(UnitTypeEnum.TypePercent, "%:1|fraction:100")
            Add(UnitTypeEnum.TypeDistance, "in:1|ft:12|mm:0.03937008|cm:0.3937008|m:39.37008")
        End Sub

        ' spec: name:factor[:offset[:mode]] separated by |
        Private Shared Sub Add(ByVal type As UnitTypeEnum, ByVal spec As String)
            Units(type) = spec.Split("|"c).Select(Function(s) s.Split(":"c)).Select(Function(a) New Unit With {
                .Name = a(0), .Factor = Val(a(1)), .Offset = If(a.Length > 2, Val(a(2)), 0), .Mode = If(a.Length > 3, CInt(a(3)), 0)}).ToList()
        End Sub

        ' Names match without regard to case, spaces or "deg"/"°".
        Private Shared Function Find(ByVal type As UnitTypeEnum, ByVal name As String) As Unit
            If name Is Nothing Then Return Nothing
            Dim wanted As String = Normalize(name)
            Return Units(type).FirstOrDefault(Function(u) Normalize(u.Name) = wanted)
        End Function

        Private Shared Function Normalize(ByVal name As String) As String
            Return name.ToLowerInvariant().Replace(" ", "").Replace("deg", "").Replace("°", "")
        End Function

        Private ReadOnly _text As New TextBox, _units As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private _type As UnitTypeEnum = UnitTypeEnum.TypePressure
        Private _display, _return As Unit
        Private _value As Double ' the quantity in ReturnUnit
        Private _format As String = ""
        Private _atm As Single = 14.696!, _baseP As Single = 14.696!, _baseT As Single = 519.67!
        Private _busy, _showOnlyUnits, _hideRightSide, _lockUnits As Boolean
        Private _textBoxWidth As Long = 78
        Private _lockedColor As Color = Color.LightGray, _unitsColor As Color = SystemColors.Window

        Public Event UnitsChanged(ByVal sender As Object)
        Public Event EnterKeyPressed(ByVal sender As Object)
        Public Event TextAltered(ByVal TextValue As String)

        Public Property Min As Single = Single.MinValue
        Public Property Max As Single = Single.MaxValue
        Public Property AutoAdjustMinMax As Boolean
        Public Property BaseZ As Single
        Public Property Density_g_cm3 As Single
        Public Property HideSlider As Boolean
        Public Property HideTooltipOnTextbox As Boolean
        Public Property MoleWeight As Single
        Public Property Redraw As Boolean
        Public Property ScrollBarLargeChange As Integer
        Public Property ScrollBarMax As Integer
        Public Property ScrollBarMin As Integer
        Public Property ScrollBarSmallChange As Integer
        Public Property SpecificGravity As Single
        Public Property SuppressMsgs As Boolean
        Public Property TurnsPerInch As Single

        Public Sub New()
            _display = Units(_type)(0)
            _return = _display
            Controls.Add(_text)
            Controls.Add(_units)
            AddHandler _text.TextChanged, AddressOf TextEdited
            AddHandler _text.KeyDown, AddressOf TextKeyDown
            AddHandler _text.Leave, Sub() ShowValue()
            AddHandler _units.SelectedIndexChanged, AddressOf UnitPicked
            Size = New Size(156, 21)
            FillUnits()
            ShowValue()
        End Sub

        Public Function Convert(ByVal value As Double, ByVal type As UnitTypeEnum, ByVal fromUnit As String, ByVal toUnit As String) As Double
            Dim a As Unit = Find(type, fromUnit), b As Unit = Find(type, toUnit)
            Return If(a Is Nothing OrElse b Is Nothing, value, Convert(value, a, b))
        End Function

        Private Function Convert(ByVal value As Double, ByVal a As Unit, ByVal b As Unit) As Double
            Dim metric As Double = 35.31467 * 14.69595 / _baseP * _baseT / 518.67
            Select Case a.Mode
                Case 1 : value = value * a.Factor + _atm
                Case 2 : value = _atm - value * a.Factor
                Case 3 : value *= a.Factor * metric
                Case Else : value = value * a.Factor + a.Offset
            End Select
            Select Case b.Mode
                Case 1 : Return (value - _atm) / b.Factor
                Case 2 : Return (_atm - value) / b.Factor
                Case 3 : Return value / (b.Factor * metric)
            End Select
            Return (value - b.Offset) / b.Factor
        End Function

        Public Sub QuickSet(ByVal value As Single, ByVal type As UnitTypeEnum, ByVal displayUnit As String, ByVal returnUnit As String,
                            ByVal format As String, ByVal lockedColor As Color)
            _type = type
            _display = If(Find(type, displayUnit), Units(type)(0))
            _return = If(Find(type, returnUnit), _display)
            _format = If(format, "")
            Me.LockedUnitBackColor = lockedColor
            FillUnits()
            ReturnValue = value
        End Sub

        Public Property DisplayUnitType As UnitTypeEnum
            Get
                Return _type
            End Get
            Set(ByVal value As UnitTypeEnum)
                _type = value
                If Not Units(value).Contains(_display) Then _display = Units(value)(0)
                If Not Units(value).Contains(_return) Then _return = _display
                FillUnits()
                ShowValue()
            End Set
        End Property

        ' While the designer code builds the control (on no form yet; it sets the unit before the type), a
        ' unit of another type switches to that type; later a unit the type lacks is ignored.
        Public Property DisplayUnit As String
            Get
                Return _display.Name
            End Get
            Set(ByVal value As String)
                Dim u As Unit = Find(_type, value)
                If u Is Nothing AndAlso FindForm() Is Nothing Then
                    For Each t As UnitTypeEnum In Units.Keys
                        u = Find(t, value)
                        If u IsNot Nothing Then
                            DisplayUnitType = t
                            Exit For
                        End If
                    Next
                End If
                If u Is Nothing OrElse u Is _display Then Return
                _display = u
                FillUnits()
                ShowValue()
                If FindForm() IsNot Nothing Then RaiseEvent UnitsChanged(Me)
            End Set
        End Property

        Public Property ReturnUnit As String
            Get
                Return _return.Name
            End Get
            Set(ByVal value As String)
                Dim u As Unit = Find(_type, value)
                If u Is Nothing Then Return
                _value = Convert(_value, _return, u)
                _return = u
            End Set
        End Property

        Public Property ReturnValue As Single
            Get
                Return CSng(_value)
            End Get
            Set(ByVal value As Single)
                _value = Math.Max(Min, Math.Min(Max, value))
                ShowValue()
            End Set
        End Property

        Public Property DisplayValue As Single
            Get
                Return CSng(Convert(_value, _return, _display))
            End Get
            Set(ByVal value As Single)
                ReturnValue = CSng(Convert(value, _display, _return))
            End Set
        End Property

        Public Property FormatNumber As String
            Get
                Return _format
            End Get
            Set(ByVal value As String)
                _format = If(value, "")
                ShowValue()
            End Set
        End Property

        Public Property ActualText As String
            Get
                Return _text.Text
            End Get
            Set(ByVal value As String)
                _text.Text = value
            End Set
        End Property

        Public Property AtmPressure As Single
            Get
                Return _atm
            End Get
            Set(ByVal value As Single)
                _atm = value
                ShowValue()
            End Set
        End Property

        Public Property BasePressurePSIA As Single
            Get
                Return _baseP
            End Get
            Set(ByVal value As Single)
                _baseP = value
                ShowValue()
            End Set
        End Property

        Public Property BaseTemperatureR As Single
            Get
                Return _baseT
            End Get
            Set(ByVal value As Single)
                _baseT = value
                ShowValue()
            End Set
        End Property

        Public Property LockText As Boolean
            Get
                Return _text.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                _text.ReadOnly = value
            End Set
        End Property

        Public Property LockUnits As Boolean
            Get
                Return _lockUnits
            End Get
            Set(ByVal value As Boolean)
                _lockUnits = value
                _units.BackColor = If(value, _lockedColor, _unitsColor)
                FillUnits()
            End Set
        End Property

        Public Property LockedUnitBackColor As Color
            Get
                Return _lockedColor
            End Get
            Set(ByVal value As Color)
                _lockedColor = value
                LockUnits = _lockUnits
            End Set
        End Property

        Public Property UnitsBackColor As Color
            Get
                Return _unitsColor
            End Get
            Set(ByVal value As Color)
                _unitsColor = value
                LockUnits = _lockUnits
            End Set
        End Property

        Public Property UnitsForeColor As Color
            Get
                Return _units.ForeColor
            End Get
            Set(ByVal value As Color)
                _units.ForeColor = value
            End Set
        End Property

        Public Property TextBackColor As Color
            Get
                Return _text.BackColor
            End Get
            Set(ByVal value As Color)
                _text.BackColor = value
            End Set
        End Property

        Public Property TextForeColor As Color
            Get
                Return _text.ForeColor
            End Get
            Set(ByVal value As Color)
                _text.ForeColor = value
            End Set
        End Property

        Public Property TextBoxBorderStyle As BorderStyle
            Get
                Return _text.BorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                _text.BorderStyle = value
            End Set
        End Property

        Public Property ControlFont As Font
            Get
                Return _text.Font
            End Get
            Set(ByVal value As Font)
                _text.Font = value
                _units.Font = value
            End Set
        End Property

        Public Property ShowOnlyUnits As Boolean
            Get
                Return _showOnlyUnits
            End Get
            Set(ByVal value As Boolean)
                _showOnlyUnits = value
                PerformLayout()
            End Set
        End Property

        Public Property HideRightSide As Boolean
            Get
                Return _hideRightSide
            End Get
            Set(ByVal value As Boolean)
                _hideRightSide = value
                PerformLayout()
            End Set
        End Property

        ' 0: half the control's width.
        Public Property TextBoxWidth As Long
            Get
                Return _textBoxWidth
            End Get
            Set(ByVal value As Long)
                _textBoxWidth = value
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim w As Integer = If(_showOnlyUnits, 0, If(_hideRightSide, Width, CInt(Math.Min(If(_textBoxWidth > 0, _textBoxWidth, Width \ 2), Width))))
            _text.Visible = w > 0
            _units.Visible = Not _hideRightSide OrElse _showOnlyUnits
            _text.SetBounds(0, 0, w, Height)
            _units.SetBounds(w, 0, Width - w, Height)
        End Sub

        ' Locked units list only the current one.
        Private Sub FillUnits()
            _busy = True
            _units.Items.Clear()
            _units.Items.AddRange(If(_lockUnits, {_display.Name}, Units(_type).Select(Function(u) u.Name).ToArray()))
            _units.SelectedItem = _display.Name
            _busy = False
        End Sub

        Private Sub ShowValue()
            _busy = True
            _text.Text = If(_format = "", CStr(DisplayValue), Format(DisplayValue, _format))
            _busy = False
        End Sub

        Private Sub UnitPicked(ByVal sender As Object, ByVal e As EventArgs)
            If Not _busy AndAlso _units.SelectedItem IsNot Nothing Then DisplayUnit = CStr(_units.SelectedItem)
        End Sub

        ' The value follows the text as it is typed (clamped, shown clamped when the box is left or Enter pressed).
        Private Sub TextEdited(ByVal sender As Object, ByVal e As EventArgs)
            If _busy Then Return
            Dim typed As Double
            If Double.TryParse(_text.Text, typed) Then _value = Math.Max(Min, Math.Min(Max, Convert(typed, _display, _return)))
            If _text.Modified Then RaiseEvent TextAltered(_text.Text)
        End Sub

        Private Sub TextKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            ShowValue()
            RaiseEvent EnterKeyPressed(Me)
        End Sub
    End Class
End Namespace
