''' <summary>
''' Serializable record, built on BaseItem, that holds one attenuator's type, text labels, size, air
''' velocity, pressure loss and eight attenuation figures.
''' </summary>
<Serializable()>
Public Class Attenuator
    Inherits BaseItem
    Public AttenuatorType As Constants.AttenuatorType
    Public ModuleStr As String
    Public TypeStr As String
    Public Length As Double
    Public Width As Double
    Public Height As Double
    Public Diameter As Double
    Public Velocity As Double
    Public PressureLoss As Double
    ''' <summary>
    ''' There are eight band values, one per octave from 63 Hz to 8000 Hz, and each centre frequency
    ''' doubles the one before.
    ''' </summary>
    Public Attenuation63Hz As Double
    Public Attenuation125Hz As Double
    Public Attenuation250Hz As Double
    Public Attenuation500Hz As Double
    Public Attenuation1000Hz As Double
    Public Attenuation2000Hz As Double
    Public Attenuation4000Hz As Double
    Public Attenuation8000Hz As Double
End Class
