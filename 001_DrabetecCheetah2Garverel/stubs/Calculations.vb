' Stand-in for the host framework's calculators (the real Drabetec.Cheetah2 framework is not to be had):
' unit conversion, cubic spline (handed on to MathNet.Numerics), the aerodynamic selection by the fan laws,
' FEI, the energy figures and a deep copy. Only the members the plug-in and its DataLayer use.
Imports System.Reflection

Public Class Conversion
    ''' <summary>Cubic metres per second in one of the unit.</summary>
    Private Shared Function VolumeFactor(Unit As Constants.VolumeUnit) As Double
        Select Case Unit
            Case Constants.VolumeUnit.MetrePerSecond
                Return 1
        End Select
        Throw New ArgumentOutOfRangeException(NameOf(Unit))
    End Function
    ''' <summary>Shaft kilowatts in one of the unit.</summary>
    Private Shared Function PowerFactor(Unit As Constants.PowerUnit) As Double
        Select Case Unit
            Case Constants.PowerUnit.BkW
                Return 1
        End Select
        Throw New ArgumentOutOfRangeException(NameOf(Unit))
    End Function
    ''' <summary>
    ''' The only volume type held here is AtAnyOtherTemperature, so no density correction applies and
    ''' Conditions is not read. Round rounds the result to three decimals.
    ''' </summary>
    Public Shared Function ChangeVolumeUnit(Value As Double, FromUnit As Constants.VolumeUnit, ToUnit As Constants.VolumeUnit, FromType As Constants.VolumeType, ToType As Constants.VolumeType, Conditions As SelectionConditions, Round As Boolean) As Double
        Dim Result As Double = Value * VolumeFactor(FromUnit) / VolumeFactor(ToUnit)
        Return If(Round, Math.Round(Result, 3), Result)
    End Function
    Public Shared Function ChangePowerUnit(Value As Double, FromUnit As Constants.PowerUnit, ToUnit As Constants.PowerUnit, Round As Boolean) As Double
        Dim Result As Double = Value * PowerFactor(FromUnit) / PowerFactor(ToUnit)
        Return If(Round, Math.Round(Result, 3), Result)
    End Function
End Class

''' <summary>A natural cubic spline through the points.</summary>
Public Class CubicSpline
    Private ReadOnly Spline As MathNet.Numerics.Interpolation.CubicSpline
    Public Sub New(X() As Double, Y() As Double)
        Spline = MathNet.Numerics.Interpolation.CubicSpline.InterpolateNatural(X, Y)
    End Sub
    Public Function getValue(X As Double) As Double
        Return Spline.Interpolate(X)
    End Function
End Class

''' <summary>
''' Selects a fan by the fan laws: the system curve through the duty (pressure rising with the square of the
''' volume) meets the test curve at one point, and the speed scales that point onto the duty (volume with
''' speed, pressure with its square, power with its cube). With SelectionType speed the fan runs at its
''' SelectionSpeed instead. A selection is rejected when the system curve misses the test curve, when it
''' meets it left of the peak pressure (stall), or above the fan's maximum speed.
''' </summary>
Public Class AeroDynamicSelection
    ''' <summary>Options is not read by this stand-in.</summary>
    Public Function AerodynamicSelection(Fan As Fan, Info As SelectionInformation, Options As Object) As Constants.SelectionResult
        Dim C As Curves = Fan.Curves
        Dim Q As Double = Conversion.ChangeVolumeUnit(Info.Volume, Info.VolumeUnit, Constants.VolumeUnit.MetrePerSecond, Constants.VolumeType.AtAnyOtherTemperature, Constants.VolumeType.AtAnyOtherTemperature, Nothing, False)
        Dim K As Double = Info.Pressure / (Q * Q)
        Dim Last As Integer = C.Volume.Length - 1
        Dim Qi As Double = -1, Wi As Double
        ' From the wide-open end, the first segment the system curve crosses.
        For i As Integer = Last - 1 To 0 Step -1
            Dim Slope As Double = (C.Pressure(i + 1) - C.Pressure(i)) / (C.Volume(i + 1) - C.Volume(i))
            Dim Intercept As Double = C.Pressure(i) - Slope * C.Volume(i)
            Dim Discriminant As Double = Slope * Slope + 4 * K * Intercept
            If Discriminant < 0 Then Continue For
            For Each V As Double In {(Slope + Math.Sqrt(Discriminant)) / (2 * K), (Slope - Math.Sqrt(Discriminant)) / (2 * K)}
                If V >= C.Volume(i) AndAlso V <= C.Volume(i + 1) AndAlso V > Qi Then
                    Qi = V
                    Wi = C.Power(i) + (C.Power(i + 1) - C.Power(i)) * (V - C.Volume(i)) / (C.Volume(i + 1) - C.Volume(i))
                End If
            Next
            If Qi >= 0 Then Exit For
        Next
        If Qi <= 0 Then Return Reject(Fan, 1000, "1000 - Duty Outside Fan Curve")

        Dim Ratio As Double = If(Info.SelectionType = Constants.SelectionType.speed, Fan.SelectionSpeed / C.TestSpeed, Q / Qi)
        Dim TestWOV As Double = C.Volume(Last) - C.Pressure(Last) * (C.Volume(Last) - C.Volume(Last - 1)) / (C.Pressure(Last) - C.Pressure(Last - 1))
        Dim PeakPressure As Integer = Array.IndexOf(C.Pressure, C.Pressure.Max())
        Fan.SelectionSpeed = C.TestSpeed * Ratio
        Fan.SelectionVolume = Conversion.ChangeVolumeUnit(Qi * Ratio, Constants.VolumeUnit.MetrePerSecond, Info.VolumeUnit, Constants.VolumeType.AtAnyOtherTemperature, Constants.VolumeType.AtAnyOtherTemperature, Nothing, False)
        Fan.SelectionPressure = K * Qi * Qi * Ratio * Ratio
        Fan.SelectionPower = Conversion.ChangePowerUnit(Wi * Ratio ^ 3, Constants.PowerUnit.BkW, Info.PowerUnit, False)
        Fan.SelectionWideOpenVolume = TestWOV * Ratio
        C.MinimumWOV = TestWOV * C.MinimumSpeed / C.TestSpeed
        C.MaximumWOV = TestWOV * C.MaximumSpeed / C.TestSpeed
        C.SelectedCurve = New Curve With {.Speed = Fan.SelectionSpeed, .InterceptHasStalled = Qi < C.Volume(PeakPressure)}

        If C.SelectedCurve.InterceptHasStalled Then Return Reject(Fan, 1100, "1100 - Fan Stalls At Duty")
        If Fan.SelectionSpeed > C.MaximumSpeed Then Return Reject(Fan, 1200, "1200 - Above Maximum Speed (" & Math.Round(Fan.SelectionSpeed) & ")")
        Fan.SelectionResult = Constants.SelectionResult.selected
        Return Fan.SelectionResult
    End Function

    Private Shared Function Reject(Fan As Fan, Result As Integer, Text As String) As Constants.SelectionResult
        Fan.SelectionResult = 0
        Fan.RejectionResult = Result
        Fan.RejectionText = Text
        Return Fan.SelectionResult
    End Function
End Class

''' <summary>Fan energy index: the reference fan's electrical power over the fan's own.</summary>
Public Class FEI
    ''' <summary>
    ''' The reference power is (Q + 0.118 m³/s)(P + 100 Pa) / (1000 × 0.60) in kW, at the static pressure.
    ''' The fan's power is its shaft power, through its active motor's efficiency when IncludeMotor is set.
    ''' IncludeDrive is not read: the framework stand-in holds no drive losses.
    ''' </summary>
    Public Shared Function CalculateFEI(Fan As Fan, PressureType As Constants.PressureType, IncludeMotor As Boolean, IncludeDrive As Boolean) As Double
        Dim Q As Double = EnergyCalculation.Volume(Fan)
        Dim ReferencePower As Double = (Q + 0.118) * (Fan.SelectionPressure + 100) / (1000 * 0.6)
        Dim FanPower As Double = EnergyCalculation.InputPower(Fan, IncludeMotor)
        Return If(FanPower > 0, ReferencePower / FanPower, 0)
    End Function
End Class

''' <summary>The fan's input power and specific fan power.</summary>
Public Class EnergyCalculation
    Public Enum ErPImpellerType
        None
    End Enum
    Public Enum ErPMethod
        Total
    End Enum

    Public Output As New EnergyOutput
    Private ReadOnly Quantity As Integer
    Private ReadOnly IncludeMotor As Boolean

    ''' <summary>Running hours, energy cost and the ErP settings are not read: this stand-in reports power only.</summary>
    Public Sub New(PowerType As Constants.EnergyCalculationPowerType, Quantity As Integer, IncludeMotor As Boolean, RunningHours As Integer, EnergyCost As Double, ImpellerType As ErPImpellerType, InstallationType As Constants.InstallationType, Method As ErPMethod)
        Me.Quantity = Quantity
        Me.IncludeMotor = IncludeMotor
    End Sub

    ''' <summary>Options is not read by this stand-in.</summary>
    Public Sub CalculateEnergy(Fan As Fan, Options As Object)
        Dim Q As Double = EnergyCalculation.Volume(Fan)
        Output = New EnergyOutput With {.KWh = Quantity * InputPower(Fan, IncludeMotor)}
        If Q > 0 Then Output.SpecificFanPower = Output.KWh / (Quantity * Q)
    End Sub

    ''' <summary>The fan's selection volume in m³/s.</summary>
    Friend Shared Function Volume(Fan As Fan) As Double
        Return Conversion.ChangeVolumeUnit(Fan.SelectionVolume, Fan.SelectionInformation.VolumeUnit, Constants.VolumeUnit.MetrePerSecond, Constants.VolumeType.AtAnyOtherTemperature, Constants.VolumeType.AtAnyOtherTemperature, Nothing, False)
    End Function

    ''' <summary>Shaft power in kW, divided by the active motor's efficiency when IncludeMotor is set and it has one.</summary>
    Friend Shared Function InputPower(Fan As Fan, IncludeMotor As Boolean) As Double
        Dim Power As Double = Conversion.ChangePowerUnit(Fan.SelectionPower, Fan.SelectionInformation.PowerUnit, Constants.PowerUnit.BkW, False)
        Dim Motor As Motor = Fan.Motors.ActiveMotor
        If IncludeMotor AndAlso Motor IsNot Nothing AndAlso Motor.Efficiency > 0 Then Power /= Motor.Efficiency
        Return Power
    End Function
End Class

Public Class Helpers
    Private Shared ReadOnly MemberwiseCloneMethod As MethodInfo = GetType(Object).GetMethod("MemberwiseClone", BindingFlags.Instance Or BindingFlags.NonPublic)

    ''' <summary>A copy of the object; with Deep, every object it reaches is copied too, shared references staying shared.</summary>
    Public Shared Function Clone(Of T)(Source As T, Deep As Boolean) As T
        If Not Deep Then Return If(Source Is Nothing, Source, CType(MemberwiseCloneMethod.Invoke(Source, Nothing), T))
        Return CType(DeepCopy(Source, New Dictionary(Of Object, Object)(ReferenceEqualityComparer.Instance)), T)
    End Function

    Private Shared Function DeepCopy(Source As Object, Copies As Dictionary(Of Object, Object)) As Object
        If Source Is Nothing OrElse TypeOf Source Is String OrElse TypeOf Source Is Type OrElse Source.GetType.IsPrimitive OrElse Source.GetType.IsEnum Then Return Source
        Dim Copy As Object = Nothing
        If Copies.TryGetValue(Source, Copy) Then Return Copy
        Copy = MemberwiseCloneMethod.Invoke(Source, Nothing)
        Copies(Source) = Copy
        If TypeOf Source Is Array Then
            Dim Items As Array = DirectCast(Copy, Array)
            For i As Integer = 0 To Items.Length - 1
                Items.SetValue(DeepCopy(Items.GetValue(i), Copies), i)
            Next
            Return Copy
        End If
        Dim Type As Type = Source.GetType
        Do While Type IsNot Nothing
            For Each Field As FieldInfo In Type.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If Not Field.FieldType.IsPrimitive Then Field.SetValue(Copy, DeepCopy(Field.GetValue(Source), Copies))
            Next
            Type = Type.BaseType
        Loop
        Return Copy
    End Function
End Class
