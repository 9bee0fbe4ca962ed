''' <summary>
''' Serializable data holder that adds spring, deflection, frequency, efficiency, dimension and load
''' values to the BaseItem it inherits.
''' </summary>
<Serializable()> Public Class Isolator
    Inherits Drabetec.Cheetah2.BaseItem

    Public SpringConstant As Single
    Public Deflection As Single
    Public OperatingFreeHeight As Single
    Public NaturalFrequency As Single
    Public Efficiency As Single
    Public DimensionX As Single
    Public DimensionY As Single
    Public OperatingLoad As Single
    Public PointSpringConstant As Single

End Class
