Imports Heatpipe_Library
Imports Xunit

''' <summary>
''' The cooling coil between the heat-pipe legs, bin savings and the psychrometric and
''' unit utilities.
''' </summary>
Public Class CoolingCoilAndUtilityTests

    ''' <summary>Sizes a coil for air on at 26 C dry bulb, water 5 K warmer off than on or R22 at 5 C.</summary>
    Private Shared Function Sized(fluid As CoilType, wb As Double, off As Double, width As Long, height As Long, volume As Double,
                                  fin As FinMat_CC, Optional mode As SelectionMode_Air = SelectionMode_Air.Dry_Bulb,
                                  Optional waterOn As Double = 5) As Combination_Heatpipe
        Dim cc As New Combination_Heatpipe With {.AirSelectionMode = mode}
        Dim c As Combination = cc
        c.Air_Off_Heatpipe_Precool(26, wb)
        c.Air_Off_Cooling_Coill(off)
        If fluid = CoilType.Water Then c.Fluid_Side_Data(waterOn, waterOn + 5) Else c.Fluid_Side_Data(5, Tube.Plain_Tube, Ref_Type.R22)
        c.Cooling_Coil_Properties(width, height, volume, fin, TubeDia.Tube_Dia_12mm)
        c.go()
        Return cc
    End Function

    <Theory>
    <InlineData(CoilType.Water)>
    <InlineData(CoilType.Referigerant)>
    Public Sub Cooling_coil_is_sized_for_the_air_off_the_heat_pipe(fluid As CoilType)
        Dim cc = Sized(fluid, 21, 13, 1000, 1200, 2.0, FinMat_CC.Aluminium_015_Rippled, waterOn:=7)
        Dim c As Combination = cc
        Dim r = cc.Cooling_Coil_Outputs
        Assert.StartsWith(If(fluid = CoilType.Water, "12W", "12D"), r.Cooling_Coil_Code)
        Assert.EndsWith($"{r.Fins_Per_Inch}.{r.No_Of_Rows}-31Tx1200", r.Cooling_Coil_Code)
        Assert.InRange(r.Fins_Per_Inch, 6, 14)
        ' Air at 26/21 cooled to 13 condenses, so the duty exceeds the sensible load.
        Assert.True(r.Duty > 2.0 * 1.21 * 1.02 * (26 - 13))
        Assert.Equal("Unlikely", r.Moisture_Carryover)
        Assert.True(r.Fluid_Pressure_Drop > 0 AndAlso r.Air_Pressure_Drop > 0 AndAlso cc.Weight > 0)
        If fluid = CoilType.Water Then
            Assert.Equal(r.Duty / (4.19 * 5), r.Fluid_Flow_Rate, 0.05)
        Else
            ' Litres a second of liquid R22 at 1264.6 kg/m3, through one set of connections.
            Dim ref As New Refrigerant
            ref.RefrigerantProperties(Ref_Type.R22, 5)
            Assert.Equal(r.Duty / ref.RefrigLatentHeat / 1264.6 * 1000, r.Fluid_Flow_Rate, 6)
            Assert.Equal("1 5/8 inch", r.Outlet_Connection_Size)
        End If
        Assert.True(r.Fluid_Flow_Rate > 0)

        c.Costing(CasingMat.Galvanised, DrainpanType.Flat_Drainpan_Galvanised_Sheet, 2, 500, 200, 300, 0, 0, 0, 0)
        Assert.True(cc.Ex_Works_Price_UK > 0)
    End Sub

    <Fact>
    Public Sub Cooling_coil_connections_fins_and_limits_follow_the_coil()
        ' A 600 kW water coil takes as many sets of 3 inch connections as keep each under 1.75 m/s.
        Dim big = Sized(CoilType.Water, 21, 13, 3000, 2500, 20, FinMat_CC.Aluminium_015_Rippled).Cooling_Coil_Outputs
        Dim oneSet = big.Fluid_Flow_Rate / 1000 / (0.785 * (3 * 0.0254) ^ 2)
        Assert.Equal(CLng(Math.Floor(oneSet / 1.75)) + 1, big.No_Sets_Connections)

        ' Copper louvre fins take the louvre factors: at equal rows the drops differ by the fin gap.
        Dim cu = Sized(CoilType.Water, 21, 13, 1000, 1200, 2, FinMat_CC.Copper_025_Louvre).Cooling_Coil_Outputs
        Dim al = Sized(CoilType.Water, 21, 13, 1000, 1200, 2, FinMat_CC.Aluminium_025_Louvre).Cooling_Coil_Outputs
        Assert.Equal(al.No_Of_Rows, cu.No_Of_Rows)
        Dim gap = Function(fpi As Double) 25.39999 / fpi - 0.25
        Assert.Equal((gap(cu.Fins_Per_Inch) / gap(al.Fins_Per_Inch)) ^ -1.322, cu.Air_Pressure_Drop / al.Air_Pressure_Drop, 4)

        ' A 5 C evaporator holds its surface above the dew point of air at 26/16.2 through the
        ' refrigerant-side resistance, so the coil stays dry.
        Assert.True(String.IsNullOrEmpty(Sized(CoilType.Referigerant, 16.2, 16, 1000, 1200, 2, FinMat_CC.Aluminium_015_Rippled).Cooling_Coil_Outputs.Moisture_Carryover))

        ' Air off 0.01 K above the water on is out of reach of 16 rows, in duty mode too.
        Dim out = Sized(CoilType.Water, 21, 5.01, 1000, 1200, 2, FinMat_CC.Aluminium_015_Rippled, SelectionMode_Air.Duty).Cooling_Coil_Outputs
        Assert.True(String.IsNullOrEmpty(out.Cooling_Coil_Code))

        ' The fins are priced by their count across the width.
        Dim gc As New GeneralCosting
        Assert.Equal(2 * gc.Fin_Costing(10, 4, 10, 500, FinMat.Aluminium), gc.Fin_Costing(10, 4, 10, 1000, FinMat.Aluminium), 9)
    End Sub

    <Fact>
    Public Sub Bin_data_saves_in_the_bins_warmer_than_the_coil_off_air()
        Dim bd As New BinData(Country.United_Kingdom_London, 0.5, 12, 2.0, 0.1, 12000)
        Dim cash As Double = 0
        For i = 1 To 10
            Dim bin = CDbl(CallByName(bd.Dry_Bulb, "Dry_Bulb_" & i, CallType.Get))
            Dim kWh = CDbl(CallByName(bd.Energy_Saving, "Overall_kWh_Saving_" & i, CallType.Get))
            Assert.Equal(bin + 0.5 * (12 - bin), CDbl(CallByName(bd.Dry_Bulb_2, "Dry_Bulb_" & i, CallType.Get)), 9)
            Assert.Equal(bin > 12, kWh > 0)
            cash += CDbl(CallByName(bd.Cash_Saving, "Overall_Cash_Saving_" & i, CallType.Get))
        Next
        Assert.True(cash > 0)
        Assert.Equal(cash, bd.Total_Cash_Saving)
        Assert.Equal(12000 / cash * 12, bd.Payback_Period, 9)
    End Sub

    <Fact>
    Public Sub Psychrometrics_and_conversions_give_chart_values()
        Dim ps As New Psychrometric
        Dim w = ps.Humidity_Ratio_RH(20, 50)
        Dim wb = ps.Wet_Bulb_Temperature(20, 50, w)
        Assert.Equal(0.00726, w, 5)
        Assert.Equal(50, ps.Relative_Humidity(20, w), 6)
        Assert.InRange(ps.Enthalpy(20, w), 38.4, 38.7)
        Assert.InRange(wb, 13.6, 13.9)
        Assert.InRange(ps.DewPointTemperature(20, 50), 9.1, 9.4)
        Assert.Equal(0.9, ps.Density(30, 0.0133, 80), 3)

        ' Air works in Pa and J/kg and must agree with the chart above.
        Dim a As New Air, p = 101325.0
        Assert.Equal(w, a.W_wet_bulb(p, 20, wb), 4)
        Dim dew = a.t_dew_point(p, 20, wb)
        Assert.Equal(ps.DewPointTemperature(20, 50), dew, 1)
        Assert.Equal(wb, a.t_wet_bulb(p, 20, dew), 1)
        Assert.Equal(wb, a.wb_enthalpy_db(p, 20, a.enthalpy_dew_point(p, 20, dew)), 1)
        Assert.Equal(15, a.saturated_temperature_from_enthalpy(p, a.enthalpy_dew_point(p, 15, 15)), 3)
        Assert.InRange(a.heat_capacity_wet_bulb(p, 20, wb), 1015, 1025)

        Dim c As New Conversion
        Assert.Equal(100, c.Celcius(212))
        Assert.Equal(2119, c.cfm(1))
        Assert.Equal(13.2, c.gpm(1), 1)
        Assert.Equal(1, c.ls(13.2), 3)
        Assert.Equal(50, c.Round_10(41))
        Assert.Equal(200, c.Round_100(101))
    End Sub

End Class
