''' <summary>
''' Serializable motor record that extends Motor with brand, inertia, shaft, key, dimension and
''' starting-torque properties, all plain auto-properties.
''' </summary>
<Serializable()>
Public Class GarverelMotor
Inherits Motor

    Public Property Brand() As String
    Public Property jMotor() As Double
    Public Property Shaft() As Integer
    Public Property Key() As String
    Public Property Em() As Integer
    Public Property Cm() As Integer
    Public Property Bm() As Integer
    Public Property Hm() As Integer
    Public Property Lm() As Integer
    Public Property STMotor() As Double

End Class
