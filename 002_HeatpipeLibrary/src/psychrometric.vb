''' <summary>
''' Implements moist-air psychrometric relations at a fixed standard pressure. Every humidity, dew
''' point and saturation search calls one saturation-pressure routine. Public functions convert
''' between dry bulb, wet bulb, relative humidity, humidity ratio, enthalpy, specific volume and
''' density. Several solve inverse problems by stepping a temperature in fixed increments until a
''' computed humidity ratio or enthalpy crosses a target. Others give log-mean enthalpy differences
''' and an NTU-based coil effectiveness. Routines mix units: some use 101325 Pa locally, while
''' others take kPa and multiply by 1000.
''' </summary>
Public Class Psychrometric

#Region "Constant Public Properties"
    ''' <summary>
    ''' Pressure in kPa. Routines that take Press multiply it by 1000 to compare it with saturation
    ''' pressures in Pa.
    ''' </summary>
    Friend Const BP As Double = 101.325 ' kPa 
#End Region

    ''' <summary>
    ''' Starts at the dry bulb and lowers the guess by 0.01 on each pass. It returns the first guess
    ''' whose computed humidity ratio no longer exceeds HR. If HR is already at or above that ratio
    ''' at DB, the loop runs once and DB is returned. RH = 100 returns DB directly.
    ''' </summary>
    Public Function Wet_Bulb_Temperature(ByVal DB As Double, ByVal RH As Double, ByVal HR As Double) As Double
        Dim HR1, VSP1, VP1, Temp, WT As Double
        Dim Bar_Press As Double = 101325
        ' This is a default Barometric Pressure
        Temp = DB
        Do
            VSP1 = Vapour_Saturation_Pressure(Temp)
            VP1 = (0.621945 * VSP1) / (Bar_Press - VSP1)
            HR1 = ((2501 - 2.326 * Temp) * VP1 - 1.006 * (DB - Temp)) / (2501 + 1.86 * (DB) - 4.186 * Temp)
            Temp -= 0.01
        Loop While HR < HR1
        If RH = 100 Then WT = DB Else WT = Temp + 0.01
        Wet_Bulb_Temperature = WT
    End Function
    Public Function Relative_Humidity(ByVal DB As Double, ByVal HR As Double) As Double
        Dim RH, VP1, VSP1 As Double
        Dim Bar_Press As Double = 101325
        ' This is a default Barometric Pressure
        VSP1 = Vapour_Saturation_Pressure(DB)
        VP1 = (0.621945 * VSP1) / (Bar_Press - VSP1)
        ' Converts the humidity ratio to a degree of saturation HR/Ws and corrects it to relative
        ' humidity. At HR = Ws the denominator is 1 and the result is exactly 100.
        RH = ((HR / VP1) / (1 - (1 - (HR / VP1)) * (VSP1 / Bar_Press))) * 100
        Relative_Humidity = RH
    End Function
    Public Function Humidity_Ratio_RH(ByVal DB As Double, ByVal RH As Double) As Double
        Dim HR1, PW1, VSP1 As Double
        Dim Bar_Press As Double = 101325
        ' This is a default Barometric Pressure
        VSP1 = Vapour_Saturation_Pressure(DB)
        ' Example: a partial pressure of 1000 Pa gives 0.621945*1000/(101325-1000) ≈ 0.00620
        ' kg/kg.
        PW1 = (RH * VSP1) / 100
        HR1 = (0.621945 * PW1) / (Bar_Press - PW1)
        Humidity_Ratio_RH = HR1
    End Function
    Public Function Humidity_Ratio_WB(ByVal WB As Double, ByVal DB As Double) As Double
        Dim HR1, VP2, VSP1 As Double
        Dim Bar_Press As Double = 101325
        ' This is a default Barometric Pressure
        VSP1 = Vapour_Saturation_Pressure(WB)
        VP2 = (0.621945 * VSP1) / (Bar_Press - VSP1)
        ' This is an energy balance between the saturated ratio at the wet bulb and the sensible
        ' heat from DB down to WB. When WB = DB it reduces to the saturation ratio.
        HR1 = (((2501 - 2.326 * WB) * VP2 - 1.006 * (DB - WB)) / (2501 + 1.86 * (DB) - 4.186 * WB))
        Humidity_Ratio_WB = HR1
    End Function
    ''' <summary>
    ''' Uses the same balance as Humidity_Ratio_WB but with the coefficients 2.381 and 1.805 and
    ''' without the 1.006 factor; the caller supplies the saturated ratio at the wet bulb.
    ''' </summary>
    Private Function Humidity_Ratio(ByVal DB As Double, ByVal WB As Double, ByVal WSWB As Double) As Double
        Dim HR1 As Double
        HR1 = ((2501 - 2.381 * WB) * WSWB - (DB - WB)) / (2501 + 1.805 * DB - 4.186 * WB)
        Humidity_Ratio = HR1
    End Function
    Private Function Humidity_Ratio(ByVal pw As Double, ByVal Press As Double) As Double

        ' Both in kPa

        Dim HR1 As Double
        ' Press is scaled by 1000 but pw is not, so pw must be in Pa when Press is in kPa.
        HR1 = 0.62198 * pw / (Press * 1000 - pw)
        Humidity_Ratio = HR1
    End Function
    Private Function Vapour_Pressure(ByVal RH As Double, ByVal pws As Double) As Double

        ' Saturation Pressure in Pa
        ' RH in %
        Dim VP1 As Double
        VP1 = (RH / 100) * pws

        Vapour_Pressure = VP1

    End Function
    ''' <summary>
    ''' Input is in degrees Celsius and the result is in Pa. The over-ice formula applies below 0 °C
    ''' and the over-water formula at or above it.
    ''' </summary>
    Private Function Vapour_Saturation_Pressure(ByVal DB As Double) As Double

        ' Vapour Saturation Pressure in Pa
        ' DB in Degree Celsius
        Dim VSP, Temp As Double
        Dim C1, C2, C3, C4, C5, C6, C7, C8, C9, C10, C11, C12 As Double
        Temp = DB + 273.15
        ' Based on ASHRAE Fundamentals Handbook 1997 Page 6.2
        If Temp < 273.15 Then
            C1 = -5674.5359
            C2 = 6.3925247
            C3 = -9.677843 * 10 ^ -3
            C4 = 6.2215701 * 10 ^ -7
            C5 = 2.0747825 * 10 ^ -9
            C6 = -9.484024 * 10 ^ -13
            C7 = 4.1635019

            VSP = Math.Exp(C1 / Temp + C2 + C3 * Temp + C4 * Temp ^ 2 + C5 * Temp ^ 3 + C6 * Temp ^ 4 + C7 * Math.Log(Temp))
        Else
            C8 = -5800.2206
            C9 = 1.3914993
            C10 = -4.8640239 * 10 ^ -2
            C11 = 4.1764768 * 10 ^ -5
            C12 = -1.4452093 * 10 ^ -8
            ' C7 is reassigned here, so the two branches share the name but use different values.
            C7 = 6.5459673

            VSP = Math.Exp(C8 / Temp + C9 + C10 * Temp + C11 * Temp ^ 2 + C12 * Temp ^ 3 + C7 * Math.Log(Temp))
        End If
        Vapour_Saturation_Pressure = VSP
    End Function
    Private Function Saturation_Humidity_Ratio(ByVal pws As Double, ByVal Press As Double, ByVal Temp As Double) As Double

        Dim Hws As Double
        Dim Fpress As Double

        ' Both in kPa

        Fpress = Correction_Non_Perfect_Gas(Temp)

        ' The enhancement factor multiplies pws in both the numerator and the denominator. Pws is
        ' in Pa and Press in kPa, as the *1000 shows.
        Hws = 0.62198 * Fpress * pws / (Press * 1000 - Fpress * pws)

        Saturation_Humidity_Ratio = Hws

    End Function

    ''' <summary>
    ''' The enhancement factor is 1.0039 at or above freezing and changes linearly below it. For
    ''' example, at -10 °C it is 1.0039 + (-0.0066/100)*(-10) = 1.00456.
    ''' </summary>
    Private Function Correction_Non_Perfect_Gas(ByVal Temp As Double) As Double
        Dim FP As Double
        Dim Newtemp As Double
        Newtemp = Temp + 273.15

        If Newtemp < 273.15 Then
            Dim C1, C2 As Double
            C1 = 1.0039
            C2 = 1.0105
            FP = C1 + ((C1 - C2) / 100) * (Newtemp - 273.15)
        Else : FP = 1.0039
        End If

        Correction_Non_Perfect_Gas = FP

    End Function

    Private Function Relative_Humidity(ByVal Saturation As Double, ByVal pws As Double, ByVal Press As Double) As Double


        Dim Rha As Double

        ' Performs the same degree-of-saturation conversion as the public overload, with pws
        ' scaled from Pa to kPa to match Press.
        Rha = 100 * Saturation / ((1 - (1 - Saturation) * (pws * 0.001 / Press)))

        Relative_Humidity = Rha

    End Function
    ''' <summary>
    ''' The BP parameter shadows the class constant. HRA starts 0.01 below HR, so the loop body
    ''' always runs. Each pass moves Temp by 0.1 times the relative error until the ratio is within
    ''' 0.0001 of HR or 10000 passes are reached. The correction factor is computed once at the dry
    ''' bulb and stays fixed.
    ''' </summary>
    Private Function Wet_Bulb_Temperature(ByVal BP As Double, ByVal DB As Double, ByVal RH As Double, ByVal VSP As Double, ByVal HR As Double) As Double
        ' Both in kPa
        Dim Press As Double
        Dim Count As Long = 0
        Dim Temp As Double 'Wet Bulb Temperature in Degree Celsius
        Dim HRA As Double 'Humidity Ratio Assumed
        Dim Error1 As Double ' Humidity Ratio Error
        Dim VSP1 As Double ' Vapour Saturation Pressure Assumed
        Dim VP1 As Double  ' Partial Vapour Pressure Assumed
        Dim FP As Double   ' Correction Factor for Non Perfect Gas
        Press = BP * 1000
        Temp = DB
        HRA = HR - 0.01
        FP = Correction_Non_Perfect_Gas(Temp)
        Do While Math.Abs(HRA - HR) > 0.0001 And Count < 10000
            Count += 1
            VSP1 = Vapour_Saturation_Pressure(Temp)

            VP1 = 0.62198 * FP * VSP1 / (Press - FP * VSP1)

            HRA = ((2501 - 2.381 * Temp) * VP1 - (DB - Temp)) / (2501 + (1.805 * DB) - 4.186 * Temp)

            Error1 = (HRA - HR) / HR

            Temp = Temp - (0.1 * Error1)

        Loop

        Wet_Bulb_Temperature = Temp

    End Function
    Public Function Enthalpy(ByVal DB As Double, ByVal HR As Double) As Double

        'Enthalpy in kJ/Kg
        ' DB in Degree Celsius

        Dim H As Double
        ' Example: DB 20 and HR 0.01 give 20.12 + 0.01*2538.2 ≈ 45.50 kJ/kg.
        H = 1.006 * DB + HR * (2501 + 1.86 * DB)
        Enthalpy = H

    End Function
    Public Function Specific_Volume(ByVal DB As Double, ByVal HR As Double, ByVal Press As Double) As Double

        ' Specific_Volume in m3/kg
        ' DB in Degree Celsius
        ' Barometric Pressure in kPa
        Dim mu As Double
        Dim Temp As Double
        Temp = DB + 273.15
        ' Example: dry air at 20 °C with HR 0 and 101.325 kPa gives 0.2871*293.15/101.325 ≈ 0.8306
        ' m3/kg.
        mu = 0.2871 * Temp * (1 + (1.6078 * HR)) / Press
        Specific_Volume = mu
    End Function
    Public Function Density(ByVal DB As Double, ByVal HR As Double, ByVal Press As Double) As Double
        ' Density in kg/m3
        Dim mu As Double
        mu = Specific_Volume(DB, HR, Press)
        ' Overload resolution picks the one-argument private Density, which inverts the specific
        ' volume.
        Density = Density(mu)
    End Function
    Private Function Density(ByVal mu As Double) As Double

        Dim Rho As Double
        Rho = 1 / mu
        Density = Rho

    End Function
    ''' <summary>
    ''' Finds the vapour pressure from RH at DB, then passes it to the private overload, which fits
    ''' a dew point to it.
    ''' </summary>
    Public Function DewPointTemperature(ByVal DB As Double, ByVal RH As Double) As Double
        Dim VPL, VF, VSP As Double
        VSP = Vapour_Saturation_Pressure(DB)
        VPL = Vapour_Pressure(RH, VSP)
        VF = DewPointTemperature(VPL)
        DewPointTemperature = VF
    End Function
    Private Function DewPointTemperature(ByVal VP As Double) As Double

        'Dew Point Temperature in Degree celsius
        'Vapour Pressure in Pa
        Dim Temp, An, Dpt As Double
        ' The fit works in kPa, hence the division. If the above-freezing fit gives a negative
        ' result, the below-freezing fit replaces it.
        Temp = VP / 1000

        An = Math.Log(Temp)
        'Based ASHRAE Fundamentals Handbook 1997 Chapter 6 Page 6.3
        Dpt = 6.54 + (14.526 * An) + (0.7389 * An ^ 2) + (0.09486 * An ^ 3) + 0.4569 * (Temp ^ 0.1984)
        If Dpt < 0 Then
            Dpt = 6.09 + (12.608 * An) + (0.4959 * An ^ 2)
        End If
        DewPointTemperature = Dpt

    End Function

    ''' <summary>
    ''' Starts from the dew point of 95% of the target ratio, so the search begins below the answer
    ''' and climbs. It steps up by 0.005 until the saturation ratio reaches HR3. The final
    ''' subtraction returns the first temperature that reached HR3.
    ''' </summary>
    Friend Function Air_Off_Cooling_Coil_Dry_Bulb(ByVal HR3 As Double) As Double

        Dim DB3, Temp, Sat_Press As Double
        Dim Bar_Press As Double = 101325
        Dim HR2 As Double = HR3 * 0.95
        Dim VP2 As Double = 101325 * HR2 / (0.621945 + HR2)
        VP2 = VP2 / 1000
        Dim An As Double = Math.Log(VP2)
        DB3 = (6.54 + (14.526 * An) + (0.7389 * An * An) + (0.09486 * An ^ 3) + 0.4569 * (VP2 ^ 0.1984))
        Dim Hum_Ratio As Double = HR2

        Do
            Sat_Press = Vapour_Saturation_Pressure(DB3)
            Hum_Ratio = (0.621945 * Sat_Press) / (Bar_Press - Sat_Press)
            DB3 += 0.005
        Loop While Hum_Ratio < HR3

        DB3 -= 0.005

        Air_Off_Cooling_Coil_Dry_Bulb = DB3
    End Function
    ''' <summary>
    ''' Steps DBT up by 0.01 until the saturated-air enthalpy reaches the target, then returns the
    ''' first temperature that reached it. The starting DBT must lie below the answer; if its
    ''' enthalpy already meets the target, the start is returned unchanged.
    ''' </summary>
    Public Function HPD_Saturation_Temperature(ByVal Enthaply As Double, ByVal DBT As Double) As Double

        Dim Hum_Ratio As Double = 0
        Dim Enthaply1, Sat_Press As Double
        Dim Bar_Press As Double = 101325

        Do
            Sat_Press = Vapour_Saturation_Pressure(DBT)
            Hum_Ratio = (0.621945 * Sat_Press) / (Bar_Press - Sat_Press)
            Enthaply1 = 1.006 * DBT + Hum_Ratio * (2501 + 1.86 * DBT)
            DBT += 0.01
        Loop While Enthaply1 < Enthaply

        HPD_Saturation_Temperature = DBT - 0.01

    End Function
    ''' <summary>
    ''' NTU rises with tube-pitch times row-pitch area (converted from mm to m), fin density, row
    ''' count and an outside coefficient chosen by application and the water option. The air-film
    ''' term falls with face velocity. Effectiveness is NTU/(1+NTU), so NTU 3 gives 0.75.
    ''' </summary>
    Friend Function Effectiveness(ByVal FT As FinType, ByVal FPI As Integer, ByVal Rows As Integer, _
                ByVal ActualFaceVelocity As Double, ByVal HTCF As Double, ByVal FinRes As Double, _
                ByVal TubePitch As Double, ByVal RowPitch As Double, _
                ByVal HTCI As Double, ByVal OptWater As Boolean, ByVal appType As ApplicationType, ByVal Width As Double) As Double

        Dim NTU As Double = 0
        Dim HTCO As Double = 0

        If appType = ApplicationType.Dubai Then
            If OptWater Then
                HTCO = 1.96
            Else : HTCO = 1.65
            End If
        Else
            If OptWater Then
                HTCO = 1.49
            Else
                HTCO = 1.25
            End If
        End If

        ' Calculate NTU Value
        NTU = ((TubePitch / 1000 * (RowPitch / 1000)) * HTCO * FPI * Rows) / _
                ((((2 / ((ActualFaceVelocity ^ HTCI) * HTCF)) + (2 * FinRes)) * ActualFaceVelocity))

        Effectiveness = NTU / (1 + NTU)

        ' The derating factor is about 1.0 at width 3300 and falls linearly; at 3600 it is about
        ' 0.912.
        If Width >= 3300 Then
            Dim m As Double
            m = -2.941176 * (10 ^ -4) * Width + 1.97058823
            Effectiveness *= m
        End If
    End Function
    Public Function Saturation_Temperature(ByVal Enthaply As Double) As Double

        ' Piecewise curve fit with boundaries at 69.71, 106.51 and 137.15. Every finite input
        ' lands in exactly one branch; NaN matches none, so the function returns 0.
        If Enthaply < 69.71 Then
            Saturation_Temperature = -0.0027 * (Enthaply ^ 2) + 0.6006 * Enthaply - 5.029
        ElseIf Enthaply >= 69.71 And Enthaply <= 106.51 Then
            Saturation_Temperature = 6 * (10 ^ -6) * (Enthaply ^ 3) - 0.0026 * (Enthaply ^ 2) + _
                                    0.5333 * Enthaply - 2.6215
        ElseIf Enthaply > 106.51 And Enthaply <= 137.15 Then
            Saturation_Temperature = -0.0006 * (Enthaply ^ 2) + 0.3112 * Enthaply + 5.7566
        ElseIf Enthaply > 137.15 Then
            Saturation_Temperature = 1 * (10 ^ -6) * (Enthaply ^ 3) - 0.0009 * (Enthaply ^ 2) + _
                                    0.3334 * Enthaply + 5.6539

        End If
    End Function

    ''' <summary>
    ''' Pairs the saturated enthalpy at OWT with Enthaply_1 and the saturated enthalpy at IWT with
    ''' Enthaply_3, then takes (A-B)/ln(A/B). Equal differences give 0/0, and differences of
    ''' opposite sign take the log of a negative number; both cases return NaN.
    ''' </summary>
    Public Function Log_Mean_Enthaply_Diff(ByVal IWT As Double, ByVal OWT As Double, ByVal Enthaply_1 As Double, ByVal Enthaply_3 As Double) As Double
        ' Enthaply_1 in kJ/kg_a - Heating Coil Inlet Mixed Air Enthalpy
        ' Enthaply_3 in kJ/kg_a - Cooling Coil Outlet Mixed Air Enthalpy

        Dim LMED As Double = 0
        Dim Fh_In As Double = 0
        Dim Fhs_Out As Double = 0
        Dim Enthaply_LMED_A As Double = 0
        Dim Enthaply_LMED_B As Double = 0
        Dim VSP As Double = 0
        Dim HR As Double = 0

        VSP = Vapour_Saturation_Pressure(IWT)
        HR = Saturation_Humidity_Ratio(VSP, BP, IWT)
        Fh_In = Enthalpy(IWT, HR)
        VSP = 0
        HR = 0
        VSP = Vapour_Saturation_Pressure(OWT)
        HR = Saturation_Humidity_Ratio(VSP, BP, OWT)
        Fhs_Out = Enthalpy(OWT, HR)


        ' Calculate Log-Mean-enthalpy-Difference
        Enthaply_LMED_A = Enthaply_1 - Fhs_Out
        Enthaply_LMED_B = Enthaply_3 - Fh_In
        LMED = (Enthaply_LMED_A - Enthaply_LMED_B) / Math.Log(Enthaply_LMED_A / Enthaply_LMED_B)

        Log_Mean_Enthaply_Diff = LMED

    End Function

    ''' <summary>
    ''' Single-temperature overload: both ends use the saturated enthalpy at ET, so Fh_Out and
    ''' Fhs_Out hold the same value.
    ''' </summary>
    Public Function Log_Mean_Enthaply_Diff(ByVal ET As Double, ByVal Enthaply_1 As Double, ByVal Enthaply_3 As Double) As Double
        ' Enthaply_1 in kJ/kg_a - Heating Coil Inlet Mixed Air Enthalpy
        ' Enthaply_3 in kJ/kg_a - Cooling Coil Outlet Mixed Air Enthalpy

        Dim LMED As Double = 0
        Dim Fh_Out As Double = 0
        Dim Fhs_Out As Double = 0
        Dim Enthaply_LMED_A As Double = 0
        Dim Enthaply_LMED_B As Double = 0
        Dim VSP As Double = 0
        Dim HR As Double = 0

        VSP = Vapour_Saturation_Pressure(ET)
        HR = Saturation_Humidity_Ratio(VSP, BP, ET)
        Fhs_Out = Enthalpy(ET, HR)
        Fh_Out = Fhs_Out


        ' Calculate Log-Mean-enthalpy-Difference
        Enthaply_LMED_A = Enthaply_1 - Fh_Out
        Enthaply_LMED_B = Enthaply_3 - Fhs_Out
        LMED = (Enthaply_LMED_A - Enthaply_LMED_B) / Math.Log(Enthaply_LMED_A / Enthaply_LMED_B)

        Log_Mean_Enthaply_Diff = LMED

    End Function
    ''' <summary>
    ''' Takes the central difference of saturated-air enthalpy over ±1 degree, so L_Den is always 2.
    ''' It then scales the result by 1000 to convert kJ to J.
    ''' </summary>
    Public Function LFactor(ByVal FluidTemp As Double, ByVal Press As Double) As Double
        Dim FluidTemp1 As Double = FluidTemp + 1
        Dim VSP As Double
        Dim HR1 As Double
        Dim Fhs1 As Double
        VSP = Vapour_Saturation_Pressure(FluidTemp1)
        HR1 = Saturation_Humidity_Ratio(VSP, Press, FluidTemp1)
        Fhs1 = Enthalpy(FluidTemp1, HR1)

        VSP = 0
        HR1 = 0

        Dim FluidTemp2 As Double = FluidTemp - 1
        Dim Fhs2 As Double
        VSP = Vapour_Saturation_Pressure(FluidTemp2)
        HR1 = Saturation_Humidity_Ratio(VSP, Press, FluidTemp2)
        Fhs2 = Enthalpy(FluidTemp2, HR1)

        Dim L_Num As Double
        Dim L_Den As Double

        L_Num = Fhs1 - Fhs2
        L_Den = FluidTemp1 - FluidTemp2

        LFactor = (L_Num / L_Den) * 1000


    End Function
    ''' <summary>
    ''' Runs the same search as HPD_Saturation_Temperature, with the same start-below-the-answer
    ''' requirement.
    ''' </summary>
    Public Function HR_Saturation_Temperature(ByVal Enthaply As Double, ByVal DBT As Double) As Double

        Dim Hum_Ratio As Double = 0
        Dim Enthaply1, Sat_Press As Double
        Dim Bar_Press As Double = 101325

        Do
            Sat_Press = Vapour_Saturation_Pressure(DBT)
            Hum_Ratio = (0.621945 * Sat_Press) / (Bar_Press - Sat_Press)
            Enthaply1 = 1.006 * DBT + Hum_Ratio * (2501 + 1.86 * DBT)
            DBT += 0.01
        Loop While Enthaply1 < Enthaply

        HR_Saturation_Temperature = DBT - 0.01

    End Function

End Class
