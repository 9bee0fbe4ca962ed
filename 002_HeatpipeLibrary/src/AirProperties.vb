''' <summary>
''' Holds one air state (dry bulb, wet bulb, relative humidity, humidity ratio and enthalpy) with
''' the unit system it is expressed in. The five values are public to read but can be written only
''' inside the assembly or from derived classes, so code there must fill them. The unit type can be
''' set freely.
''' </summary>
<Serializable()> _
Public Class AirProperties

    Private MyConversion As New Conversion
    Private mUT As UT

    Private mDB As Double
    Private mWB As Double
    Private mRH As Double
    Private mHR As Double
    Private mEN As Double

    Public Property Unit_Type As UT
        Get
            Return mUT
        End Get
        Set(ByVal Value As UT)
            mUT = Value
        End Set
    End Property

    Public Property Dry_Bulb As Double
        Get
            Return mDB
        End Get
        Protected Friend Set(ByVal Value As Double)
            mDB = Value
        End Set
    End Property

    Public Property Wet_Bulb As Double
        Get
            Return mWB
        End Get
        Protected Friend Set(ByVal Value As Double)
            mWB = Value
        End Set
    End Property

    Public Property Relative_Humidity As Double
        Get
            Return mRH
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH = value
        End Set
    End Property

    Public Property Humidity_Ratio As Double
        Get
            Return mHR
        End Get
        Protected Friend Set(ByVal value As Double)
            mHR = value
        End Set
    End Property

    Public Property Enthaply As Double
        Get
            Return mEN
        End Get
        Protected Friend Set(value As Double)
            mEN = value
        End Set
    End Property

    ''' <summary>
    ''' Only the unit type is set here, to SI; the five air values stay at zero until assembly code
    ''' assigns them.
    ''' </summary>
    Public Sub New()
        Unit_Type = UT.SI
    End Sub

End Class
