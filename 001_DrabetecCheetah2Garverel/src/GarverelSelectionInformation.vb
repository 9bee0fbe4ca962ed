''' <summary>
''' Serializable selection inputs that extend SelectionInformation with fan, motor, plenum, outlet,
''' licensing and multi-fan options. The constructor sets the base Conditions to a relative humidity
''' of 0 and a test density of 1.2. AdvisedVelocity turns the base volume into a suggested velocity
''' along a piecewise-linear curve, and AdvisedVelocityPressure turns that velocity into a pressure.
''' </summary>
<Serializable()>
Public Class GarverelSelectionInformation
    Inherits SelectionInformation
    Public Property IsolationProfile As String
    Public Property ServiceFactor As Double
    Public Property MotorBrand As String
    Public Property MotorVoltage As Integer
    Public Property MotorPoles As String
    Public Property Phase As Integer
    Public Property MinClass As String
    Public Property MinStyle As String
    Public Property Construction As String
    Public Property FanType As Constants.FanType
    Public Property Handing As Constants.FanHanding
    Public Property Arrangement As Constants.FanArrangement
    Public Property Position As Constants.MotorPosition
    ''' <summary>
    ''' Bearing defaults to -1 and LicenceClass defaults to -1; each keeps that value until a caller
    ''' sets it.
    ''' </summary>
    Public Property Bearing As Constants.BearingLoad = -1
    Public Property FanCasing As Constants.FanCasing
    Public Property FanInstallation As Constants.FanInstallationConnection
    Public Property FormOfRunning As Constants.FormOfRunning
    Public Property PlenumWidth As Double
    Public Property PlenumHeight As Double
    Public Property PlenumLength As Double
    Public Property OutletRound As Boolean
    Public Property OutletWidthOrDiameter As Double
    Public Property OutletLength As Double
    Public Property IncludeNonStandard As Boolean
    Public Property LicenceClass As Integer = -1
    Public Property AMCAMode As Integer = 0
    Public Property FanGroups As ArrayList
    Public Property SalesRegion As String
    Public Property AllowMultipleFans As Boolean = False
    Public Property RedundantFans As Integer
    Public Property BackflowCompensation As Boolean
    ''' <summary>
    ''' These assignments run after MyBase.New, so they replace any humidity or density values the
    ''' base constructor gives Conditions.
    ''' </summary>
    Sub New()
        MyBase.New()
        MyBase.Conditions.RelativeHumidity = 0
        MyBase.Conditions.cTestDensity = 1.2
    End Sub
    Public ReadOnly Property AdvisedVelocity() As Double
        Get
            Dim Q As Double = Conversion.ChangeVolumeUnit(MyBase.Volume, MyBase.VolumeUnit, Constants.VolumeUnit.MetrePerSecond, Constants.VolumeType.AtAnyOtherTemperature, Constants.VolumeType.AtAnyOtherTemperature, Nothing, False)
            ' Each later If overwrites V, so the highest threshold that Q passes wins. The
            ' segments meet end to end up to Q = 50. For Q = 2.0, the Q > 1.4 line gives 7 +
            ' 0.6/0.875 ≈ 7.69. A Q of 0.8 or less, including zero, gives 6.
            Dim V As Double = 6
            If Q > 0.8 Then V = 6.0# + (Q - 0.8) * (1 / (1.2 / 2))
            If Q > 1.4 Then V = 7.0# + (Q - 1.4) * (1 / (1.75 / 2))
            If Q > 2.1 Then V = 7.8# + (Q - 2.1) * (1 / (5.0# / 3))
            If Q > 3.1 Then V = 8.4# + (Q - 3.1) * (1 / (3.5 / 2))
            If Q > 4.5 Then V = 9.2# + (Q - 4.5) * (1 / (5.0# / 2))
            If Q > 6.5 Then V = 10 + (Q - 6.5) * (1 / (3.5 / 1.2))
            If Q > 10 Then V = 11.2# + (Q - 10) * (1 / (13.0# / 2.2))
            If Q > 23 Then V = 13.4# + (Q - 23) * (1 / (18.0# / 2))
            ' Above 50 the result is fixed at 16.
            If Q > 50 Then V = 16
            Return V
        End Get
    End Property
    Public ReadOnly Property AdvisedVelocityPressure() As Double
        Get
            Dim Velocity As Double = AdvisedVelocity
            ' The 0.6 is ½ × 1.2 in ½ρV², which matches the test density set in the constructor.
            ' At the minimum V of 6 this gives 21.6.
            Return 0.6 * (Velocity * Velocity)
        End Get
    End Property
End Class
