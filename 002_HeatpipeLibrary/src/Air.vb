''' <summary>
''' Moist-air properties for the cooling-coil sizing. Pressures are in Pa, temperatures in degrees
''' Celsius, enthalpies in J/kg of dry air and humidity ratios in kg/kg. The saturation pressure and
''' the dew point come from Psychrometric (ASHRAE formulas), the rest is the standard ideal-gas
''' mixture taken at the pressure given.
''' </summary>
<Serializable()> _
Public Class Air

    ''' <summary>
    ''' Saturation pressure over water or ice in Pa, read back from Psychrometric's saturated
    ''' humidity ratio at its own fixed pressure.
    ''' </summary>
    Private Function Saturation_Pressure(ByVal Temperature As Double) As Double
        Dim ws As Double = New Psychrometric().Humidity_Ratio_RH(Temperature, 100)
        Return Psychrometric.BP * 1000 * ws / (0.621945 + ws)
    End Function

    Private Function W_saturated(ByVal Pressure As Double, ByVal Temperature As Double) As Double
        Dim pws As Double = Saturation_Pressure(Temperature)
        Return 0.621945 * pws / (Pressure - pws)
    End Function

    Private Function Enthalpy(ByVal Dry_Bulb As Double, ByVal W As Double) As Double
        Return 1000 * New Psychrometric().Enthalpy(Dry_Bulb, W)
    End Function

    ''' <summary>
    ''' Finds the temperature between Low and High where the rising function F crosses zero.
    ''' </summary>
    Private Function Solve(ByVal F As Func(Of Double, Double), ByVal Low As Double, ByVal High As Double) As Double
        Dim mid As Double
        For i As Integer = 1 To 60
            mid = (Low + High) / 2
            If F(mid) > 0 Then High = mid Else Low = mid
        Next
        Return (Low + High) / 2
    End Function

    Private Function Wet_Bulb_From_W(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal W As Double) As Double
        Return Solve(Function(wb) W_wet_bulb(Pressure, Dry_Bulb, wb) - W, -50, Dry_Bulb)
    End Function

    ''' <summary>
    ''' Dynamic viscosity of dry air in Pa s (Sutherland), about 1.8E-5 at 20 C.
    ''' </summary>
    Public Function air_dynamic_viscosity(ByVal Temperature As Double) As Double
        Dim T As Double = Temperature + 273.15
        Return 0.000001458 * T ^ 1.5 / (T + 110.4)
    End Function

    ''' <summary>
    ''' Thermal conductivity of dry air in W/m K (Sutherland form), about 0.026 at 20 C.
    ''' </summary>
    Public Function air_conductivity(ByVal Temperature As Double) As Double
        Dim T As Double = Temperature + 273.15
        Return 0.002334 * T ^ 1.5 / (T + 164.54)
    End Function

    ''' <summary>
    ''' Humidity ratio from dry and wet bulb (ASHRAE psychrometric equation).
    ''' </summary>
    Public Function W_wet_bulb(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) As Double
        Dim ws As Double = W_saturated(Pressure, Wet_Bulb)
        Return ((2501 - 2.326 * Wet_Bulb) * ws - 1.006 * (Dry_Bulb - Wet_Bulb)) / (2501 + 1.86 * Dry_Bulb - 4.186 * Wet_Bulb)
    End Function

    ''' <summary>
    ''' Specific heat of the moist air in J/kg K of dry air, about 1020 for room air.
    ''' </summary>
    Public Function heat_capacity_wet_bulb(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) As Double
        Return 1006 + 1860 * W_wet_bulb(Pressure, Dry_Bulb, Wet_Bulb)
    End Function

    Public Function t_dew_point(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) As Double
        Dim w As Double = W_wet_bulb(Pressure, Dry_Bulb, Wet_Bulb)
        Dim pw As Double = Pressure * w / (0.621945 + w)
        Return New Psychrometric().DewPointTemperature(Dry_Bulb, 100 * pw / Saturation_Pressure(Dry_Bulb))
    End Function

    Public Function t_wet_bulb(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Dew_Point As Double) As Double
        Return Wet_Bulb_From_W(Pressure, Dry_Bulb, W_saturated(Pressure, Dew_Point))
    End Function

    ''' <summary>
    ''' Enthalpy of air at Dry_Bulb holding the moisture of saturation at Dew_Point. Passing the same
    ''' temperature twice gives the saturated enthalpy at that temperature.
    ''' </summary>
    Public Function enthalpy_dew_point(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Dew_Point As Double) As Double
        Return Enthalpy(Dry_Bulb, W_saturated(Pressure, Dew_Point))
    End Function

    Public Function saturated_temperature_from_enthalpy(ByVal Pressure As Double, ByVal Enthalpy_J As Double) As Double
        Return Solve(Function(t) enthalpy_dew_point(Pressure, t, t) - Enthalpy_J, -50, 100)
    End Function

    ''' <summary>
    ''' Slope of the saturation enthalpy line at the wet bulb, in J/kg K.
    ''' </summary>
    Public Function sat_enth_change_wet_bulb(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Wet_Bulb As Double) As Double
        Return New Psychrometric().LFactor(Wet_Bulb, Pressure / 1000)
    End Function

    Public Function wb_enthalpy_db(ByVal Pressure As Double, ByVal Dry_Bulb As Double, ByVal Enthalpy_J As Double) As Double
        Return Wet_Bulb_From_W(Pressure, Dry_Bulb, (Enthalpy_J - 1006 * Dry_Bulb) / (2501000 + 1860 * Dry_Bulb))
    End Function

End Class
