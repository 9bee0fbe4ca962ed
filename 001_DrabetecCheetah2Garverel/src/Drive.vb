''' <summary>
''' Serializable record of one belt-drive result, built on BaseItem, linking a GarverelMotor to
''' pulley, belt, tension, inertia and bearing-life figures. Most values are public Single fields,
''' while the two bearing-life hours are Double. A handful of values sit behind plain properties
''' that store and return their argument with no checks or side effects. MotorFrame, MotorSpeed and
''' MotorKW read straight from Motor, so Motor must be assigned before they are read.
''' </summary>
<Serializable()>
Public Class Drive
    Inherits BaseItem
    Public RequiredSpeedRatio As Single
    Public ActualSpeedRatio As Single

    ''' <summary>
    ''' These are the backing fields for the properties below; each property only passes its value
    ''' through.
    ''' </summary>
    Private _MotorPulleySize As Single
    Private _FanPulleySize As Single
    Private _BeltLength As Single
    Private _NumberBelts As Single

    ''' <summary>
    ''' The L10 and L50 hours are Double while the other drive figures are Single, so the larger
    ''' hour counts keep more precision.
    ''' </summary>
    Private _OperatingHoursL10 As Double
    Private _ActualCentres As Single
    Public StartingTorque As Single
    Public CorrectedBaseLength As Single
    Public ActualBaseLength As Single
    Public MotorPoles As Single

    Public ResultsLoop As Single
    Private _Deviation As Single
    Public FanSpeed As Single
    Public FanBush As Single
    Public MotorBush As Single
    Public Actual100Deflection As Single
    Public ActualFanSpeed As Single
    Public AdditionalPower As Single
    Public AngularAcceleration As Single
    Public AngularVelocity As Single
    Public ArcOfContact As Single
    Public BeltDeflection As Single
    Public BeltPower As Single
    Public BeltSpeed As Single
    Public FanPulleyWeight As Single
    Public Force As Single
    Public JFanPulley As Single
    Public JMotorPulley As Single
    Public JTotal As Single
    Public LengthFactor As Single
    Public Max100Deflection As Single
    Public MaxBeltDeflection As Single
    Public MaxStaticTension As Single
    Public FanPulleyDimW As Single
    Public MotorPulleyDimW As Single
    Public MotorPulleyWeight As Single
    Public RatedPower As Single
    Public TheoBeltLength As Single
    Public StaticTension As Single
    Public TheoCentres As Single
    Public TheoNumberBelts As Single

    Private _OperatingHoursL50 As Double
    Private _PulleyType As String


    ''' <summary>
    ''' Motor starts as Nothing, and the three read-only properties at the end of the class depend
    ''' on it.
    ''' </summary>
    Public Motor As GarverelMotor
    Public STMotor As Single
    Public FanWidthStr As String
    Public FanHeightStr As String
    Public JMotor As Single

    ''' <summary>
    ''' Nothing here checks ranges or recomputes related values, so setting a pulley size leaves
    ''' ActualSpeedRatio, BeltLength and the other derived fields unchanged.
    ''' </summary>
    Property MotorPulleySize() As Single
        Get
            Return _MotorPulleySize
        End Get
        Set(ByVal Value As Single)
            _MotorPulleySize = Value
        End Set
    End Property
    Property FanPulleySize() As Single
        Get
            Return _FanPulleySize
        End Get
        Set(ByVal Value As Single)
            _FanPulleySize = Value
        End Set
    End Property
    Property BeltLength() As Single
        Get
            Return _BeltLength
        End Get
        Set(ByVal Value As Single)
            _BeltLength = Value
        End Set
    End Property
    Property NumberBelts() As Single
        Get
            Return _NumberBelts
        End Get
        Set(ByVal Value As Single)
            _NumberBelts = Value
        End Set
    End Property

    ''' <summary>
    ''' The L10 and L50 life properties are independent stores; setting one does not change the
    ''' other.
    ''' </summary>
    Property OperatingHoursL10() As Double
        Get
            Return _OperatingHoursL10
        End Get
        Set(ByVal Value As Double)
            _OperatingHoursL10 = Value
        End Set
    End Property

    Property ActualCentres() As Single
        Get
            Return _ActualCentres
        End Get
        Set(ByVal Value As Single)
            _ActualCentres = Value
        End Set
    End Property
    Property Deviation() As Single
        Get
            Return _Deviation
        End Get
        Set(ByVal Value As Single)
            _Deviation = Value
        End Set
    End Property
    Property OperatingHoursL50() As Double
        Get
            Return _OperatingHoursL50
        End Get
        Set(ByVal Value As Double)
            _OperatingHoursL50 = Value
        End Set
    End Property
    Property PulleyType() As String
        Get
            Return _PulleyType
        End Get
        Set(ByVal Value As String)
            _PulleyType = Value
        End Set
    End Property
    ''' <summary>
    ''' These three properties hold no value of their own. Each reads Motor on every call, so
    ''' reading them while Motor is Nothing raises a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property MotorFrame() As String
        Get
            Return Motor.Description
        End Get
    End Property
    Public ReadOnly Property MotorSpeed() As Integer
        Get
            Return Motor.RatedSpeed
        End Get
    End Property
    ''' <summary>
    ''' CSng narrows the motor's rated power to Single so it matches the other Single drive fields.
    ''' </summary>
    Public ReadOnly Property MotorKW() As Single
        Get
            Return CSng(Motor.RatedPower)
        End Get
    End Property
End Class
