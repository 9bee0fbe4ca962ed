Imports Heatpipe_Library
Imports Xunit

' Go clears and fills the one error list the library shares, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The horseshoe and straight heat pipes around a cooling coil 500 mm deep, 1000 x 1200 mm
''' at 2 m3/s, air on 30 C dry bulb.
''' </summary>
Public Class HorseshoeTests

    ''' <summary>Rates given rows and FPI, air off the cooling coil given by dry and wet bulb.</summary>
    Friend Shared Function Rated(Optional db1 As Double = 30, Optional wb1 As Double = 22, Optional db3 As Double = 12,
                                 Optional rows As Integer = 2, Optional fpi As Integer = 10,
                                 Optional h As Horseshoe_Heatpipe = Nothing) As Horseshoe_Heatpipe
        ' A caller may pass an existing instance, so a Straight_Heatpipe goes through the same
        ' rating. Internal_Depth is set on the class, since the Horseshoe interface does not
        ' expose it.
        If h Is Nothing Then h = New Horseshoe_Heatpipe
        Dim hs As Horseshoe = h
        ' Passing rows and FPI here makes Go rate them. Selected leaves them out and gives the
        ' reheat-off state, so Go sizes them instead.
        hs.Heatpipe_Properties(1000, 1200, 2.0, FinMat.Aluminium, FinType.Ripple, rows, fpi)
        hs.Air_On_Heatpipe_PrecoolWB(db1, wb1)
        ' The coil-off wet bulb stays at 11.5 C while db3 varies, so db3 must not fall below it.
        hs.Air_Off_Heatpipe_WB(db3, 11.5)
        h.Internal_Depth = 500
        hs.Go()
        Return h
    End Function

    ''' <summary>Sizes rows and FPI for the reheat-off state given by dry and wet bulb.</summary>
    Private Shared Function Selected(db4 As Double, wb4 As Double) As Horseshoe_Heatpipe
        Dim h As New Horseshoe_Heatpipe
        Dim hs As Horseshoe = h
        hs.Heatpipe_Properties(1000, 1200, 2.0, FinMat.Aluminium, FinType.Ripple)
        hs.Air_On_Heatpipe_PrecoolWB(30, 22)
        ' Giving the reheat-off state is what puts the pipe in selection mode.
        hs.Air_On_Heatpipe_ReheatWB(db4, wb4)
        h.Internal_Depth = 500
        hs.Go()
        Return h
    End Function

    <Fact>
    Public Sub Rating_completes_the_four_air_states_and_savings()
        ' The defaults give air on at 30/22 C, air off the coil at 12/11.5 C, 2 rows and 10 FPI.
        Dim h = Rated()
        Dim hs As Horseshoe = h
        Dim p1 = hs.Air_on_Heatpipe_Precool_Properties, p2 = h.Air_off_Heatpipe_Precool_Properties
        Dim p3 = h.Air_On_Heatpipe_Reheat_Properties, p4 = h.Air_off_Heatpipe_Reheat_Properties
        Dim eff = h.Effectiveness / 100
        Assert.Empty(hs.Error_List)
        Assert.InRange(eff, 0.1, 0.9)
        Assert.InRange(p1.Relative_Humidity, 48, 52)
        ' The 18 is 30 − 12. At, say, 40 % effectiveness, position 2 falls to 30 − 7.2 = 22.8 C
        ' and position 4 rises to 12 + 7.2 = 19.2 C.
        Assert.Equal(30 - eff * 18, p2.Dry_Bulb, 6)
        Assert.Equal(12 + eff * 18, p4.Dry_Bulb, 6)
        ' Exact equality holds because the pre-cooled air stays below saturation here, so the
        ' branch that condenses moisture is not taken.
        Assert.Equal(p1.Humidity_Ratio, p2.Humidity_Ratio)
        Assert.Equal(p3.Humidity_Ratio, p4.Humidity_Ratio)
        ' Reheat at constant humidity ratio warms the air and so lowers its RH.
        Assert.True(p4.Relative_Humidity < p3.Relative_Humidity)
        ' The savings use 1.2 times the 2 m3/s flow. Enthalpies are in kJ/kg, so the results come
        ' out in kW.
        Assert.Equal((p1.Enthaply - p2.Enthaply) * 1.2 * 2, hs.Pre_Cool_Saving, 6)
        ' What the pre-cool side takes out, the reheat side gives back.
        Assert.Equal((p4.Enthaply - p3.Enthaply) * 1.2 * 2, hs.Re_Heat_Saving, 0)
        ' The coil duty is the enthalpy drop from position 2 to position 3 on the same mass flow.
        Assert.Equal((p2.Enthaply - p3.Enthaply) * 1.2 * 2, h.Duty, 6)
        Assert.True(h.Weight > 0)
        ' In imperial units both bulbs of the air off the cooling coil are given in °F.
        h.Unit_Type = UT.IMP
        ' (53.6 − 32) / 1.8 = 12 C and (52.7 − 32) / 1.8 = 11.5 C, so the stored wet bulb is back
        ' in Celsius.
        hs.Air_Off_Heatpipe_WB(53.6, 52.7)
        Assert.Equal(11.5, h.Air_On_Heatpipe_Reheat_Properties.Wet_Bulb, 6)
    End Sub

    <Fact>
    Public Sub Selection_sizes_rows_and_fins_for_the_reheat_off_air()
        Dim h = Selected(18, 13)
        Dim hs As Horseshoe = h
        Dim p1 = hs.Air_on_Heatpipe_Precool_Properties, p2 = h.Air_off_Heatpipe_Precool_Properties
        Dim p3 = h.Air_On_Heatpipe_Reheat_Properties, p4 = h.Air_off_Heatpipe_Reheat_Properties
        Assert.Empty(hs.Error_List)
        ' In selection, the air off the cooling coil is taken as saturated.
        Assert.Equal(100, p3.Relative_Humidity)
        Assert.Equal(p4.Humidity_Ratio, p3.Humidity_Ratio)
        ' In selection, the effectiveness is (p4 − p3) / (p1 − p3), so p2 = p1 − eff × (p1 − p3)
        ' reduces to p1 − (p4 − p3).
        Assert.Equal(p1.Dry_Bulb - (p4.Dry_Bulb - p3.Dry_Bulb), p2.Dry_Bulb, 6)
        Assert.InRange(h.No_Of_Rows, 1, 4)
        Assert.InRange(h.Fins_Per_Inch, 8, 14)
        ' The rows and fins chosen rate at least the effectiveness the reheat-off air needs.
        Dim needed = h.Effectiveness
        ' Clearing OptSelection makes the Effectiveness getter rate the chosen rows and FPI
        ' instead of returning the required value.
        h.OptSelection = False
        Assert.True(h.Effectiveness >= needed)
    End Sub

    <Fact>
    Public Sub Costing_prices_the_heat_pipe_and_pays_back()
        Dim h = Rated()
        Dim hs As Horseshoe = h
        ' Costing reads the rows, FPI and tubes high, so Rated must have run Go first.
        hs.Costing(CasingMat.Galvanised)
        Dim price = h.Ex_Works_Price_UK
        Assert.True(price > 0)
        Assert.True(hs.Var7 > 0 AndAlso hs.Var8 > 0 AndAlso hs.Var9 > 0)
        ' Without internal authentication the cost breakdown is withheld.
        Assert.Equal({0.0, 0.0, 0.0}, {hs.Var1, hs.Var2, hs.Var3})
        ' The call with the extra 2 doubles the UK price before rounding it up to the hundred. The
        ' overload without it only rounds.
        hs.Payback_calulation(Country.UAE_Dubai, 2, 0.1, 4000)
        Assert.Equal(New Conversion().Round_100(price * 2), h.Ex_Works_Price_Forign)
        hs.Payback_calulation(Country.UAE_Dubai, 0.1, 4000)
        Assert.Equal(New Conversion().Round_100(price), h.Ex_Works_Price_Forign)
        ' The payback in months is the foreign price over the two annual savings, times 12,
        ' rounded by CInt.
        Assert.Equal(CInt(h.Ex_Works_Price_Forign / (h.Annual_Pre_Cool_Saving + h.Annual_Re_Heat_Saving) * 12), h.Payback_Months)
        hs.BinData()
        Assert.True(h.Bin_Data.Total_Cash_Saving > 0)
    End Sub

    <Fact>
    Public Sub Straight_heat_pipe_prices_its_casing_options()
        ' Passing a Straight_Heatpipe works because Rated takes a Horseshoe_Heatpipe, which
        ' Straight_Heatpipe must derive from.
        Dim h = Rated(h:=New Straight_Heatpipe)
        Dim s As Straight = CType(h, Straight_Heatpipe)
        Assert.Empty(s.Error_List)
        s.Costing(CasingMat.Stainless_304, DrainpanType.Sloping_Drainpan_Stainless_Sheet, OrientationType.Horizontal, Eliminators.Yes)
        Dim price = h.Ex_Works_Price_UK, sheet = h.Var6
        ' Var6 must match after the repeat, so the sheet-metal cost does not build up across
        ' costings.
        s.Costing(CasingMat.Stainless_304, DrainpanType.Sloping_Drainpan_Stainless_Sheet, OrientationType.Horizontal, Eliminators.Yes)
        Assert.Equal(sheet, h.Var6)
        ' With a sloping drainpan and eliminators, the depth priced is 365 mm.
        Assert.Equal(185 + 180, CType(h, Straight_Heatpipe).Depth_HP)
        ' Dropping the drainpan and eliminators lowers the price and changes the sheet-metal sum.
        s.Costing(CasingMat.Stainless_304, DrainpanType.None, OrientationType.Horizontal, Eliminators.No)
        Assert.True(h.Ex_Works_Price_UK < price)
        Assert.NotEqual(sheet, h.Var6)
        ' The casing material given is the one priced.
        s.Costing(CasingMat.Galvanised, DrainpanType.None, OrientationType.Horizontal, Eliminators.No)
        sheet = h.Var6
        ' Stainless 316 has to cost more than galvanised in the sheet-metal sum.
        s.Costing(CasingMat.Stainless_316, DrainpanType.None, OrientationType.Horizontal, Eliminators.No)
        Assert.True(h.Var6 > sheet)
    End Sub

    ''' <summary>
    ''' Each case changes one input from the base of 500 mm depth, 2.0 m3/s, 1000 mm height, 30/22 C
    ''' on, 12 C off, 10 FPI and aluminium ripple fins. The changes are: depth left unset gives 44,
    ''' 3000 mm gives 2, 30 m3/s gives 3, 150 mm high gives 48, a 65 C dry bulb gives 35, 31 C off
    ''' the coil above 30 C on gives 43, 16 FPI gives 9, copper louvre gives 7 and a 15 C wet bulb
    ''' gives 21.
    ''' </summary>
    <Theory>
    <InlineData(0, 2.0, 1000, 30, 22, 12, 10, FinMat.Aluminium, FinType.Ripple, "44")>
    <InlineData(3000, 2.0, 1000, 30, 22, 12, 10, FinMat.Aluminium, FinType.Ripple, "2")>
    <InlineData(500, 30.0, 1000, 30, 22, 12, 10, FinMat.Aluminium, FinType.Ripple, "3")>
    <InlineData(500, 2.0, 150, 30, 22, 12, 10, FinMat.Aluminium, FinType.Ripple, "48")>
    <InlineData(500, 2.0, 1000, 65, 22, 12, 10, FinMat.Aluminium, FinType.Ripple, "35")>
    <InlineData(500, 2.0, 1000, 30, 22, 31, 10, FinMat.Aluminium, FinType.Ripple, "43")>
    <InlineData(500, 2.0, 1000, 30, 22, 12, 16, FinMat.Aluminium, FinType.Ripple, "9")>
    <InlineData(500, 2.0, 1000, 30, 22, 12, 10, FinMat.Copper, FinType.Louvre, "7")>
    <InlineData(500, 2.0, 1000, 30, 15, 12, 10, FinMat.Aluminium, FinType.Ripple, "21")>
    Public Sub Rating_reports_the_code_of_an_input_out_of_range(depth As Double, flow As Double, height As Double, db1 As Double, wb1 As Double,
                                                               db3 As Double, fpi As Integer, fin As FinMat, kind As FinType, code As String)
        Dim h As New Horseshoe_Heatpipe
        Dim hs As Horseshoe = h
        hs.Heatpipe_Properties(height, 1200, flow, fin, kind, 2, fpi)
        hs.Air_On_Heatpipe_PrecoolWB(db1, wb1)
        hs.Air_Off_Heatpipe_WB(db3, 11.5)
        ' A zero depth leaves Internal_Depth unset, and Go reports that.
        If depth > 0 Then h.Internal_Depth = depth
        hs.Go()
        Assert.Contains(code, hs.Error_List.Cast(Of String))
    End Sub

    ''' <summary>
    ''' A wet bulb of 19 above a dry bulb of 18 gives 41. A 28 C reheat off against 30 C air on
    ''' gives 1.
    ''' </summary>
    <Theory>
    <InlineData(18, 19, "41")>
    <InlineData(28, 14, "1")>
    Public Sub Selection_reports_the_code_of_a_reheat_off_state_out_of_reach(db4 As Double, wb4 As Double, code As String)
        Dim hs As Horseshoe = Selected(db4, wb4)
        Assert.Contains(code, hs.Error_List.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Pre_cooled_air_cooled_past_its_dew_point_leaves_saturated()
        ' Air on at 28/27 C is near saturation, and 4 rows at 14 FPI cool it past its dew point.
        ' That takes the branch that sets the position 2 enthalpy to p1 minus the reheat gain.
        Dim h = Rated(28, 27, 12, 4, 14)
        Dim hs As Horseshoe = h
        Dim p1 = hs.Air_on_Heatpipe_Precool_Properties, p2 = h.Air_off_Heatpipe_Precool_Properties
        Dim p3 = h.Air_On_Heatpipe_Reheat_Properties, p4 = h.Air_off_Heatpipe_Reheat_Properties
        Assert.Empty(hs.Error_List)
        Assert.Equal(100, p2.Relative_Humidity)
        Assert.True(p2.Humidity_Ratio < p1.Humidity_Ratio)
        Assert.Equal(p1.Enthaply - (p4.Enthaply - p3.Enthaply), p2.Enthaply, 6)
    End Sub

    <Fact>
    Public Sub Horseshoe_end_plates_are_priced()
        Dim plate = New HorseshoeCosting().End_Plate_Cost(31, 2, CasingMat.Galvanised, 150)
        ' (31 × 31.75 + 82) × 186 × 4 × 1.519 / 1E6 works out to about 1.205.
        Assert.Equal((31 * 31.75 + 82) * (106 + 80) * 4 * 1.519 / 1000000, plate, 9)
    End Sub

End Class
