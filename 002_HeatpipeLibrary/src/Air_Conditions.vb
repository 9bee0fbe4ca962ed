' Holds one air state as five numbers: dry bulb, wet bulb, relative humidity, humidity ratio and
' enthalpy. It only stores them and never derives one value from another. Being Serializable,
' instances can pass through .NET serialization.
#Region "Air_Conditions"

<Serializable()> _
Public Class Air_Conditions

#Region "Member Variables"
    Private mDB As Double
    Private mWB As Double
    Private mRH As Double
    Private mHR As Double
    Private mEnthalpy As Double
#End Region

#Region "Properties"
    Public Property Dry_Bulb() As Double
        Get
            Return mDB
        End Get
        Protected Friend Set(ByVal value As Double)
            mDB = value
        End Set
    End Property

    Public Property Wet_Bulb() As Double
        Get
            Return mWB
        End Get
        Protected Friend Set(ByVal value As Double)
            mWB = value
        End Set
    End Property

    Public Property Relative_Humidity() As Double
        Get
            Return mRH
        End Get
        Protected Friend Set(ByVal value As Double)
            mRH = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the three properties above, whose setters are Protected Friend, this one and Enthalpy
    ''' can be set by any caller.
    ''' </summary>
    Public Property Humidity_Ratio() As Double
        Get
            Return mHR
        End Get
        Set(ByVal value As Double)
            mHR = value
        End Set
    End Property

    Public Property Enthalpy() As Double
        Get
            Return mEnthalpy
        End Get
        Set(ByVal value As Double)
            mEnthalpy = value
        End Set
    End Property
#End Region

End Class
#End Region
