Imports System.Globalization
Imports Heatpipe_Library

''' <summary>
''' Selects a horseshoe heat pipe (aluminium ripple fins) around a cooling coil from the command line:
''' air on the heat pipe (dry and wet bulb, C), air off the reheat side (dry and wet bulb, C), the coil
''' face (height and width, mm), the air flow (m3/s) and, optionally, the coil's internal depth (mm,
''' 500 when left out). Prints the four air states, the rows and FPI chosen, duty, savings and the
''' ex-works price, or the library's error codes when an input is out of range.
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        If args.Length < 7 Then
            Console.WriteLine("usage: HeatpipeExample airOnDB airOnWB reheatOffDB reheatOffWB heightMm widthMm flowM3s [internalDepthMm]")
            Console.WriteLine("e.g.   HeatpipeExample 30 22 18 13 1000 1200 2.0")
            Return 2
        End If
        Dim v = args.Select(Function(a) Double.Parse(a, CultureInfo.InvariantCulture)).ToArray()

        Dim hp As New Horseshoe_Heatpipe
        Dim hs As Horseshoe = hp
        hs.Heatpipe_Properties(v(4), v(5), v(6), FinMat.Aluminium, FinType.Ripple)
        hs.Air_On_Heatpipe_PrecoolWB(v(0), v(1))
        hs.Air_On_Heatpipe_ReheatWB(v(2), v(3))
        ' A depth of 0 is left unset, and Go then reports it.
        Dim depth = If(v.Length > 7, v(7), 500)
        If depth <> 0 Then hp.Internal_Depth = depth
        hs.Go()

        If hs.Error_List.Count > 0 Then
            Console.WriteLine("Error codes: " & String.Join(", ", hs.Error_List.Cast(Of String)))
            Return 1
        End If

        Console.WriteLine("Air state              DB C   WB C   RH %   W g/kg  h kJ/kg")
        Show("On heat pipe", hs.Air_on_Heatpipe_Precool_Properties)
        Show("Off pre-cool", hp.Air_off_Heatpipe_Precool_Properties)
        Show("Off cooling coil", hp.Air_On_Heatpipe_Reheat_Properties)
        Show("Off reheat", hp.Air_off_Heatpipe_Reheat_Properties)
        Console.WriteLine($"Rows {hp.No_Of_Rows}, FPI {hp.Fins_Per_Inch}, effectiveness {hp.Effectiveness:F1} %")
        Console.WriteLine($"Cooling coil duty {hp.Duty:F2} kW")
        Console.WriteLine($"Pre-cool saving {hs.Pre_Cool_Saving:F2} kW, reheat saving {hs.Re_Heat_Saving:F2} kW")
        hs.Costing(CasingMat.Galvanised)
        Console.WriteLine($"Ex-works price {hp.Ex_Works_Price_UK:F0}")
        Return 0
    End Function

    Private Sub Show(name As String, a As AirProperties)
        Console.WriteLine($"{name,-20}{a.Dry_Bulb,7:F1}{a.Wet_Bulb,7:F1}{a.Relative_Humidity,7:F1}{a.Humidity_Ratio * 1000,8:F2}{a.Enthaply,9:F1}")
    End Sub

End Module
