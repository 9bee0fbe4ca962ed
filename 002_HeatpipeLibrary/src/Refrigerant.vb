''' <summary>
''' Estimates saturated refrigerant properties from quadratic curve fits for four refrigerants. It
''' holds the results, together with refrigerant-side heat transfer values, in Friend fields that
''' other library code reads and writes. RefrigerantProperties is the entry point: given a
''' refrigerant type and a temperature, it picks the matching pressure and latent-heat fits and
''' stores their results in RefrigPressure and RefrigLatentHeat. The temperature-from-pressure fits
''' are not called here and are left for other callers.
''' </summary>
<System.Serializable()> _
Friend Class Refrigerant
#Region "Refrigerant Thermodynamic Public Properties"
    ''' <summary>
    ''' Filled by RefrigerantProperties. It keeps its previous value when the refrigerant type
    ''' matches none of the four branches.
    ''' </summary>
    Friend RefrigPressure As Double
    ''' <summary>
    ''' This field is not written by RefrigerantProperties, because that method's RefrigTemperature
    ''' parameter shadows it.
    ''' </summary>
    Friend RefrigTemperature As Double
    Friend RefrigTemperatureEffective As Double
    Friend RefrigLatentHeat As Double
    Friend TubeType As String
#End Region

#Region "Refrigerant Side Heat Transfer Factors=General Public Properties"

    Friend RefrigSide_Ri As Double
    Friend ActualRefrigTD As Double
    Friend RefrigerantSideReynolds As Double
    Friend ActualRefrigPD As Double

#End Region

#Region "Refrigerant Thermodynamic Public Functions"

    ''' <summary>
    ''' Each fit has the form a*T^2 + b*T + c. For example, R22_LatentHeat(0) returns 204.96, and
    ''' R22_LatentHeat(10) returns -0.5 - 7.781 + 204.96 = 196.679.
    ''' </summary>
    Public Function R22_LatentHeat(ByVal Temperature As Double) As Double

        R22_LatentHeat = -0.005 * (Temperature ^ 2) - 0.7781 * Temperature + 204.96
    End Function
    Public Function R22_Pressure(ByVal Temperature As Double) As Double

        R22_Pressure = 0.0003 * (Temperature ^ 2) + 0.015 * Temperature + 0.494
    End Function
    ''' <summary>
    ''' This is an independent quadratic, so it only approximately inverts R22_Pressure. For
    ''' example, R22_Pressure(0) = 0.494, but R22_Temperature(0.494) ≈ -0.28 rather than 0.
    ''' </summary>
    Public Function R22_Temperature(ByVal Pressure As Double) As Double

        R22_Temperature = -10.821 * (Pressure ^ 2) + 61.59 * Pressure - 28.066
    End Function
    Public Function R134a_LatentHeat(ByVal Temperature As Double) As Double

        R134a_LatentHeat = -0.0043 * (Temperature ^ 2) - 0.723 * Temperature + 198.76
    End Function
    Public Function R134a_Pressure(ByVal Temperature As Double) As Double

        R134a_Pressure = 0.0002 * (Temperature ^ 2) + 0.0094 * Temperature + 0.2889
    End Function
    Public Function R134a_Temperature(ByVal Pressure As Double) As Double

        R134a_Temperature = -22.953 * (Pressure ^ 2) + 86.815 * Pressure - 23.422
    End Function
    Public Function R407c_LatentHeat(ByVal Temperature As Double) As Double

        R407c_LatentHeat = -0.0075 * (Temperature ^ 2) - 0.8879 * Temperature + 215.38
    End Function
    Public Function R407c_Pressure(ByVal Temperature As Double) As Double

        R407c_Pressure = 0.0003 * (Temperature ^ 2) + 0.0157 * Temperature + 0.5053
    End Function
    Public Function R407c_Temperature(ByVal Pressure As Double) As Double

        R407c_Temperature = -9.0848 * (Pressure ^ 2) + 56.16 * Pressure - 26.68
    End Function
    Public Function R410a_LatentHeat(ByVal Temperature As Double) As Double

        R410a_LatentHeat = -0.0151 * (Temperature ^ 2) - 1.0076 * Temperature + 222.39
    End Function
    Public Function R410a_Pressure(ByVal Temperature As Double) As Double

        R410a_Pressure = 0.0005 * (Temperature ^ 2) + 0.0227 * Temperature + 0.7871
    End Function
    Public Function R410a_Temperature(ByVal Pressure As Double) As Double

        R410a_Temperature = -4.15 * (Pressure ^ 2) + 38.563 * Pressure - 28.241
    End Function
#End Region


    ''' <summary>
    ''' Uses four separate If blocks rather than ElseIf. A given Ref_Type matches at most one block,
    ''' and any other value leaves both output fields unchanged.
    ''' </summary>
    Sub RefrigerantProperties(ByVal Fluid As Ref_Type, ByVal RefrigTemperature As Double)
        If Fluid = Ref_Type.R22 Then
            RefrigPressure = R22_Pressure(RefrigTemperature)
            RefrigLatentHeat = R22_LatentHeat(RefrigTemperature)

        End If
        If Fluid = Ref_Type.R134a Then
            RefrigPressure = R134a_Pressure(RefrigTemperature)
            RefrigLatentHeat = R134a_LatentHeat(RefrigTemperature)

        End If
        If Fluid = Ref_Type.R407c Then
            RefrigPressure = R407c_Pressure(RefrigTemperature)
            RefrigLatentHeat = R407c_LatentHeat(RefrigTemperature)

        End If
        If Fluid = Ref_Type.R410a Then
            RefrigPressure = R410a_Pressure(RefrigTemperature)
            RefrigLatentHeat = R410a_LatentHeat(RefrigTemperature)

        End If
    End Sub
End Class
