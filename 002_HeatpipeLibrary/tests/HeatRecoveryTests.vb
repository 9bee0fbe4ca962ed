Imports System.Reflection
Imports Heatpipe_Library
Imports Xunit

''' <summary>
''' Heat recovery and the licence. CreateInstance refuses every licence here, so the tests
''' begin behind it: the private constructor, then the Dubai application CreateInstance sets.
''' </summary>
Public Class HeatRecoveryTests

    ''' <summary>
    ''' Reaches the non-public constructor that takes one String by reflection, flags NonPublic and
    ''' Instance, and invokes it with a one-element argument array. The application type is then set
    ''' on the new object by hand, as CreateInstance would set it.
    ''' </summary>
    Private Shared Function Licensed() As Heat_Recovery_Heatpipe
        Dim ctor = GetType(Heat_Recovery_Heatpipe).GetConstructor(BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(String)}, Nothing)
        Dim hr = CType(ctor.Invoke({""}), Heat_Recovery_Heatpipe)
        hr.Application_Type = ApplicationType.Dubai
        Return hr
    End Function

    ''' <summary>
    ''' The four cases cover both orientations and both cooling and heating, and both ways of giving
    ''' the target: a supply-off dry bulb when efficiency is 0, otherwise an efficiency in percent.
    ''' </summary>
    <Theory>
    <InlineData(True, True, 28.0, 0)>
    <InlineData(False, False, 15.0, 0)>
    <InlineData(True, False, 0.0, 60)>
    <InlineData(False, True, 0.0, 65)>
    Public Sub Heat_recovery_is_sized_to_a_supply_off_dry_bulb_or_an_efficiency(vertical As Boolean, cooling As Boolean, supplyOff As Double, efficiency As Long)
        Dim hp = Licensed()
        Dim h As Heat_Recovery = hp
        If vertical Then
            ' Vertical pipes take Amcoil fins and horizontal ones Ripple, which is why the FPI
            ' bound checked later is 12 for vertical and 14 for horizontal.
            h.Heatpipe_Properties(FinMat.Aluminium, FinType.Amcoil, Vertical_Only.Vertical_Heatpipe, 1000, 1000, 1000, 2.0, 2.0)
        Else
            h.Heatpipe_Properties(FinMat.Aluminium, FinType.Ripple, Horizontal_Only.Horizontal_Heatpipe, 1000, 1000, 1000, 2.0, 2.0)
        End If
        ' In both modes the supply starts on the far side of the extract: 35 against 24 C when
        ' cooling, 5 against 22 C when heating. Recovery therefore moves the supply toward the
        ' extract.
        If cooling Then
            h.Supply_OnWB(35, 24)
            h.Extract_OnWB(24, 17)
        Else
            h.Supply_OnWB(5, 3)
            h.Extract_OnWB(22, 15)
        End If
        h.OptCooling = cooling
        ' The same Supply_Off call takes either a dry bulb or a percentage. For the heating case
        ' at 60 %, the expected supply off is 5 + 0.6 × (22 − 5) = 15.2 C.
        If efficiency = 0 Then h.Supply_Off(supplyOff) Else h.Supply_Off(efficiency)
        ' Go checks that a row count is set before sizing replaces it.
        hp.No_Of_Rows = 1
        h.Go()

        Assert.Empty(h.Error_List)
        Dim son = hp.Supply_On_Properties, soff = hp.Supply_Off_Properties
        Dim eon = hp.Extract_On_Properties, eoff = hp.Extract_Off_Properties
        If efficiency = 0 Then
            ' Exact equality holds because a target dry bulb is kept as given, not recomputed.
            Assert.Equal(supplyOff, soff.Dry_Bulb)
        Else
            ' For the cooling case at 65 %, the expected value is 35 + 0.65 × (24 − 35) = 27.85 C.
            Assert.Equal(son.Dry_Bulb + efficiency / 100 * (eon.Dry_Bulb - son.Dry_Bulb), soff.Dry_Bulb, 6)
        End If
        ' Equal flows: what one stream gains the other loses, at unchanged moisture.
        Assert.Equal(soff.Dry_Bulb - son.Dry_Bulb, eon.Dry_Bulb - eoff.Dry_Bulb, 6)
        ' Exact equality holds because the supply gains or loses only sensible heat.
        Assert.Equal(son.Humidity_Ratio, soff.Humidity_Ratio)
        Assert.InRange(hp.No_Of_Rows, 1, 11)
        Assert.InRange(hp.Fins_Per_Inch, 6, If(vertical, 12, 14))
        Assert.True(hp.Weight > 0)
        If efficiency <> 0 Then Assert.Equal(efficiency, hp.Heatpipe_Efficiency, 6)

        ' The running hours an authenticated Payback_Calculation sets outlast a costing.
        hp.Var4 = 4000.0
        ' Costing twice with the same inputs must give the same price, so a costing rebuilds its
        ' sums rather than adding to the last one.
        h.Costing(CasingMat.Mild_Steel, DrainpanType.None, Eliminators.No)
        Dim price = hp.Ex_Works_Price
        h.Costing(CasingMat.Mild_Steel, DrainpanType.None, Eliminators.No)
        Assert.Equal(price, hp.Ex_Works_Price)
        Assert.True(hp.Ex_Works_Price > 0)
        Assert.True(h.Var5 > 0 AndAlso h.Var6 > 0)
        Assert.Equal(4000.0, hp.Var4)
        ' London is used for the heating cases and Dubai for the cooling ones. BinData reads what
        ' Payback_Calculation has set, so it has to run after it.
        h.Payback_Calculation(If(cooling, Country.UAE_Dubai, Country.United_Kingdom_London), 0.1, 4000)
        hp.BinData()
        Assert.True(hp.Bin_Data.Total_Energy_Saving > 0)
    End Sub

    ''' <summary>
    ''' Each case expects the listed code. The cases are a 30 m3/s supply, a 700 mm extract length,
    ''' zero rows, 20 FPI, a heating case whose supply is 25 C against a 22 C extract, and a 38 C
    ''' supply off above a 35 C supply on.
    ''' </summary>
    <Theory>
    <InlineData(30.0, 1000, 1, 0, True, 35, 24, 28.0, "22")>
    <InlineData(2.0, 700, 1, 0, True, 35, 24, 28.0, "60")>
    <InlineData(2.0, 1000, 0, 0, True, 35, 24, 28.0, "5")>
    <InlineData(2.0, 1000, 2, 20, True, 35, 24, 0.0, "12")>
    <InlineData(2.0, 1000, 2, 10, False, 25, 22, 0.0, "28")>
    <InlineData(2.0, 1000, 1, 0, True, 35, 24, 38.0, "30")>
    Public Sub Go_reports_the_code_of_an_input_out_of_range(supplyVolume As Double, extractLength As Double, rows As Integer, fpi As Integer,
                                                            cooling As Boolean, supplyOn As Double, extractOn As Double, supplyOff As Double, code As String)
        Dim hp = Licensed()
        Dim h As Heat_Recovery = hp
        h.Heatpipe_Properties(FinMat.Aluminium, FinType.Ripple, Vertical_Only.Vertical_Heatpipe, 1000, extractLength, 1000, supplyVolume, 2.0)
        h.Supply_OnRH(supplyOn, 50)
        h.Extract_OnRH(extractOn, 50)
        h.OptCooling = cooling
        ' A zero supply off leaves the target unset.
        If supplyOff <> 0 Then h.Supply_Off(supplyOff)
        hp.No_Of_Rows = rows
        hp.Fins_Per_Inch = fpi
        h.Go()
        ' Contains is used because other codes may be listed alongside the one expected.
        Assert.Contains(code, h.Error_List.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Licence_and_sign_in_refuse_here()
        ' CreateInstance returns Nothing for the licence string given, for both heat-pipe types.
        Assert.Null(Heat_Recovery_Heatpipe.CreateInstance("any licence"))
        Assert.Null(Horseshoe_Heatpipe.CreateInstance("any licence"))
        Assert.False(New SecurityDLL().veryfyPassword(Convert.ToBase64String(New Byte(15) {})))
        Assert.False(userInfo.Find("std1", "a guess"))
        Dim h As New Horseshoe_Heatpipe
        ' An Authentication call that fails leaves both the public and the internal authentication
        ' flags False.
        CType(h, Horseshoe).Authentication("admin", "a guess")
        Assert.False(h.IsAuthenticated)
        Assert.False(h.InternalIsAuthenticated)
    End Sub

End Class
