' Estimates water properties from polynomial fits in temperature: density and specific volume
' share one quartic, while enthalpy, latent heat, heat capacity, conductivity and log viscosity
' each have their own. Every function reloads the shared coefficient fields before evaluating, so
' a result depends only on its argument.
#Region "Water Class"

#Region "Description"


#End Region

#Region "Namespaces"
Imports System.Math
#End Region

#Region "Classes"
Friend Class Water
#Region "Class Variables"
    Dim A, log_viscosity, B, C As Double
    Dim D, E As Double
    Dim rho, spec_vol As Double
#End Region
#Region "Properties"
    Public Function water_density(ByVal Temperature As Double) As Double
        ' Enter Parameters here then estimate Density by polynomial regression
        '999.085 + 0.111546 x - 0.007525276 x2 + 0.0000278198640000 x3 - 0.0000000487926800 x4 where x is temperature in degrees centigrade Density is in kg/m,.
        A = 999.085
        B = 0.111546
        C = -0.007525276
        D = 0.000027819864
        E = -0.00000004879268
        rho = A + B * Temperature + C * Temperature ^ 2 + D * Temperature ^ 3 + E * Temperature ^ 4
        spec_vol = 1 / rho
        ' Inverting twice returns rho itself; at 20 the sum is about 998.52.
        water_density = 1 / spec_vol
    End Function
    Public Function specific_volume(ByVal Temperature As Double) As Double
        ' Enter Parameters here then estimate Density by polynomial regression
        '999.085 + 0.111546 x - 0.007525276 x2 + 0.0000278198640000 x3 - 0.0000000487926800 x4 where x is temperature in degrees centigrade Density is in kg/m,.
        A = 999.085
        B = 0.111546
        C = -0.007525276
        D = 0.000027819864
        E = -0.00000004879268
        rho = A + B * Temperature + C * Temperature ^ 2 + D * Temperature ^ 3 + E * Temperature ^ 4
        ' At 20 this gives about 0.0010015, the inverse of the density.
        specific_volume = 1 / rho
    End Function
    Public Function enthalpy(ByVal Temperature As Double) As Double

        A = 4.19
        B = 0.000316
        ' At 20: (83.8 + 0.126) * 1000 = 83926.
        enthalpy = (A * Temperature + B * Temperature ^ 2) * 1000
    End Function
    Public Function latent_heat(ByVal Temperature As Double) As Double

        A = -2362
        B = 2501600
        ' Falls linearly: 2501600 at 0, 2454360 at 20.
        latent_heat = A * Temperature + B

    End Function
    Public Function heat_capacity(ByVal Temperature As Double) As Double

        A = 4.18674
        B = 4.48761 * 10 ^ -4
        C = -0.00000943717
        D = 7.49972E-08
        ' At 20 the bracket is about 4.1925, giving 4192.5.
        heat_capacity = (A + B * Temperature + C * Temperature ^ 2 + D * Temperature ^ 3) * 1000
    End Function
    Public Function conductivity(ByVal Temperature As Double) As Double

        A = 569
        B = 1.88857
        C = -0.007857
        ' At 20: (569 + 37.77 - 3.14) * 0.001 is about 0.6036.
        conductivity = (A + B * Temperature + C * Temperature ^ 2) * 0.001
    End Function
    Public Function dynamic_viscosity(ByVal Temperature As Double) As Double

        A = 3.250108
        B = -1.4188 * 10 ^ -2
        C = 0.00009597
        D = -0.00000034612
        log_viscosity = A + B * Temperature + C * Temperature ^ 2 + D * Temperature ^ 3
        ' The cubic gives a base-10 exponent; at 20 it is about 3.002, so the result is about
        ' 1.0045e-3.
        dynamic_viscosity = 10 ^ -6 * 10 ^ log_viscosity
    End Function
#End Region

End Class
#End Region

#End Region
