''' <summary>
''' Indexed, serializable list of Isolator objects, with shared isolator inputs and per-corner
''' results kept as public fields. Corners A to D each have a point position, an operating load and
''' a spring constant, and the set as a whole has a disturbing frequency, minimum deflection and
''' base weight. Add writes each isolator's list position into its Index, and Clear leaves every
''' other field as it was.
''' </summary>
<Serializable()>
Public Class Isolators
    Public items As New List(Of Isolator)
    Default Public Overridable ReadOnly Property Item(ByVal index As Integer) As Isolator
        Get
            Return items(index)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return items.Count
        End Get
    End Property
    ''' <summary>
    ''' The returned index is the isolator's position in items and is also written to the isolator's
    ''' own Index.
    ''' </summary>
    Public Overridable Function Add(ByVal Isolator As Isolator) As Integer
        items.Add(Isolator)
        Isolator.Index = items.Count - 1
        Return Isolator.Index
    End Function
    ''' <summary>
    ''' Clear empties only items; IsolatorInformation and the corner results stay as they were.
    ''' </summary>
    Public Overridable Sub Clear()
        items.Clear()
    End Sub

    Public IsolatorInformation As IsolatorInformation
    ''' <summary>
    ''' The X, Y, load and spring-constant fields come in four matching sets, A to D, one per
    ''' corner.
    ''' </summary>
    Public Point_Xa As Single
    Public Point_Xb As Single
    Public Point_Xc As Single
    Public Point_Xd As Single
    Public Point_Ya As Single
    Public Point_Yb As Single
    Public Point_Yc As Single
    Public Point_Yd As Single
    Public OperatingLoad_OpA As Single
    Public OperatingLoad_OpB As Single
    Public OperatingLoad_OpC As Single
    Public OperatingLoad_OpD As Single
    Public CalculatedSpringConstantA As Single
    Public CalculatedSpringConstantB As Single
    Public CalculatedSpringConstantC As Single
    Public CalculatedSpringConstantD As Single
    Public DisturbingFrequency As Single
    Public DistanceCLFanMotor_Daa As Single
    Public MinimumDeflection As Single
    Public FanSupportBaseWeight_Wsb As Single
End Class
