''' <summary>
''' Serializable isolator inputs: the required free height and efficiency, weights of the fan,
''' motor, base and pulleys, and point and isolator coordinates at A and C.
''' </summary>
<Serializable()>
Public Class IsolatorInformation
    Public RequiredFreeHeight As Integer
    Public RequiredEfficiency As Integer
    Public UserDefinedChanges As Boolean
    Public UseStandardIsolatorPositions As Boolean
    Public BaseLength As Integer

    ''' <summary>
    ''' The weights mix Integer and Single, so only the fan-base weight keeps a fractional part.
    ''' </summary>
    Public WeightBareFan As Integer
    Public WeightMotor As Integer
    Public WeightFanBase As Single
    Public WeightFanPulley As Integer
    Public WeightMotorPulley As Integer

    Public PointXPtA As Single
    Public PointYPtA As Single
    Public PointXPtC As Single
    Public PointYPtC As Single

    Public IsolatorXPtA As Single
    Public IsolatorYPtA As Single
    Public IsolatorXPtC As Single
    Public IsolatorYPtC As Single
End Class
