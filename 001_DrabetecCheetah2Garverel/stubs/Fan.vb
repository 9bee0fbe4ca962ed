' Stand-in for the host framework's fan and selection-information classes (the real Drabetec.Cheetah2
' framework is not to be had). Only the members the plug-in, its DataLayer and the stand-in calculators use.

''' <summary>The results of a selection. Volume in the selection's VolumeUnit, pressure in Pa, power in kW.</summary>
<Serializable()> Public Class SelectionData
    Inherits BaseItem
    Public SelectionResult As Constants.SelectionResult
    Public SelectionSpeed As Double
    Public SelectionVolume As Double
    Public SelectionPressure As Double
    Public SelectionPower As Double
    Public SelectionInputPower As Double
    Public SelectionSpecificFanPower As Double
    Public SelectionWideOpenVolume As Double
    Public SelectionPitchAngle As Double
End Class

<Serializable()> Public Class Fan
    Inherits SelectionData
    Public SelectionInformation As SelectionInformation
    Public FanType As Constants.FanType
    Public Description As String
    Public SKU As String
    Public RejectionText As String
    Public RejectionResult As Integer
    Public Motors As New Motors
    Public Curves As New Curves
    Public Energy As New EnergyOutput
    Public ChartOptions As New ChartOptions
End Class

''' <summary>
''' The fan's test curve (volume in m³/s, static pressure in Pa, shaft power in kW, at TestSpeed, in order of
''' volume), its speed limits, and what the aerodynamic selection derives from them.
''' </summary>
<Serializable()> Public Class Curves
    Public TestSpeed As Double
    Public MinimumSpeed As Double
    Public MaximumSpeed As Double
    Public Volume() As Double
    Public Pressure() As Double
    Public Power() As Double
    Public MinimumWOV As Double
    Public MaximumWOV As Double
    Public SelectedCurve As Curve
End Class

<Serializable()> Public Class Curve
    Public Speed As Double
    Public InterceptHasStalled As Boolean
End Class

<Serializable()> Public Class EnergyOutput
    ''' <summary>Input power per volume flow, kW per m³/s.</summary>
    Public SpecificFanPower As Double
    ''' <summary>Energy used in one hour of running, which is the input power in kW.</summary>
    Public KWh As Double
End Class

''' <summary>Chart settings; the stand-in draws no charts.</summary>
<Serializable()> Public Class ChartOptions
    Public ChartType As Constants.ChartType
    Public ScaleType As Constants.ScaleType
    Public ColorPressure, ColorPower, ColorInputPower, ColorEfficiency, ColorDynamic, ColorSystem, ColorSound As Color
    Public ColorSFP, ColorSelected, ColorMaxSpeed, ColorWOV, ColorDutyPointSelected, ColorDutyPointRequested As Color
    Public PlotStartPoint, PlotEndPoint, MinSpace, MinSpaceRight, DashOnWOV, DashOffWOV As Integer
    Public OverrideMaximumSpeedToFactorOfSelectionSpeed As Double
    Public ScaleChart, PreventOverlapOnLabels, ShowMinimumMaximumWOVCurves, ShowDynamicPressureCurve, ShowInterpolatedCurve As Boolean
    Public ShowPitchAngleLabels, ShowPitchAngleLabelsAllCurves, ShowCurveReferenceLabels, ShowCurveReferenceLabelsAllCurves As Boolean
    Public LimitSFPByMinumumVolume As Boolean
    Public CurveReferenceSuffix, PitchAngleLabelFormat As String
    Public CustomCombinedPaneList As New List(Of Constants.ChartType)
    Public CustomCombinedProportions As New List(Of Single)
    Public EfficiencyList As New List(Of Double)
    Public PowerList As New List(Of Double)
End Class

''' <summary>The duty: Volume in VolumeUnit against a static Pressure in Pa.</summary>
<Serializable()> Public Class SelectionInformation
    Public Volume As Double
    Public Pressure As Double
    Public VolumeUnit As Constants.VolumeUnit
    Public PowerUnit As Constants.PowerUnit
    Public DriveType As Constants.DriveType
    Public SelectionType As Constants.SelectionType
    Public Conditions As New SelectionConditions

    ''' <summary>One line of a selection's record: a fan, its result and why it was rejected.</summary>
    <Serializable()> Public Structure ResultInformation
        Public FanGroup As String
        Public SKU As String
        Public ActualVolume As Double
        Public ActualPressure As Double
        Public ActualPower As Double
        Public SelectionResult As Constants.SelectionResult
        Public RejectionResult As Integer
        Public RejectionText As String
    End Structure
End Class

<Serializable()> Public Class SelectionConditions
    Public RelativeHumidity As Double
    Public cTestDensity As Double
End Class
