''' <summary>
''' Keeps no fields, so every instance returns the same results. Unlike the reading classes, this
''' file does not set Option Strict On, so the implicit narrowing in inches compiles here.
''' </summary>
<Serializable()> _
Public Class Conversion

#Region "Properties"

    ''' <summary>
    ''' Convert L/s to GPM
    ''' </summary>
    ''' <param name="ls">L/s Value</param>
    ''' <returns>Converted Value</returns>
    Public Function gpm(ByVal ls As Double) As Double
        Return ls / 0.07577
    End Function

    ''' <summary>
    ''' Convert GPM to L/s
    ''' </summary>
    ''' <param name="gpm">GPM Value</param>
    ''' <returns>Converted Value</returns>
    Public Function ls(ByVal gpm As Double) As Double
        Return gpm * 0.07577
    End Function

    ''' <summary>
    ''' Convert kg to gr/lb
    ''' </summary>
    ''' <param name="kg">kg Value</param>
    ''' <returns>Converted Value</returns>
    Public Function grlb(ByVal kg As Double) As Double
        Return kg * 7000
    End Function

    ''' <summary>
    ''' Convert gr/lb to kg
    ''' </summary>
    ''' <param name="grlb">gr/lb Value</param>
    ''' <returns>Converted Value</returns>
    Public Function kg(ByVal grlb As Double) As Double
        Return grlb * 0.000143
    End Function

    ''' <summary>
    ''' Converts Fahrenheit to Celcius
    ''' </summary>
    ''' <param name="Fahrenheit">Fahrenheit Value</param>
    ''' <returns>Converted Value</returns>
    Public Function Celcius(ByVal Fahrenheit As Double) As Double
        ' Fahrenheit is the exact algebraic inverse. 212 gives 100, and -40 is the same in both
        ' scales.
        Return (Fahrenheit - 32) / 1.8
    End Function

    ''' <summary>
    ''' Converts Celcius to Fahrenheit
    ''' </summary>
    ''' <param name="Celcius">Celcius Value</param>
    ''' <returns>Converted Value</returns>
    Public Function Fahrenheit(ByVal Celcius As Double) As Double
        Return Celcius * 1.8 + 32
    End Function

    ''' <summary>
    ''' Convert milimeters to inches
    ''' </summary>
    ''' <param name="mm">milimeter Value</param>
    ''' <returns>Converted Value</returns>
    Public Function inches(ByVal mm As Long) As Long
        ' Takes and returns Long, so the Double product is narrowed to the nearest whole number.
        ' 100 mm gives 3.94, returned as 4, and 12 mm gives 0.4728, returned as 0.
        Return mm * 0.0394
    End Function

    ''' <summary>
    ''' Convert inches to milimeters
    ''' </summary>
    ''' <param name="inches">inches Value</param>
    ''' <returns>Converted Value</returns>
    Public Function mm(ByVal inches As Double) As Double
        Return inches * 25.38071
    End Function

    ''' <summary>
    ''' Convert m3/s to cfm
    ''' </summary>
    ''' <param name="m3s">m3/s Value</param>
    ''' <returns>Converted Value</returns>
    Public Function cfm(ByVal m3s As Double) As Double
        Return m3s * 2119
    End Function

    ''' <summary>
    ''' Convert cfm to m3/s
    ''' </summary>
    ''' <param name="cfm">cfm Value</param>
    ''' <returns>Converted Value</returns>
    Public Function m3s(ByVal cfm As Double) As Double
        ' This pair uses two separately rounded factors, so a round trip drifts: cfm(m3s(1000))
        ' gives about 1000.17.
        Return cfm * 0.000472
    End Function

    ''' <summary>
    ''' Convert kJ/kg to Btu/lb
    ''' </summary>
    ''' <param name="kJkg">kJ/kg Value</param>
    ''' <returns>Converted Value</returns>
    Public Function Btulb(ByVal kJkg As Double) As Double
        ' Offset as well as scaled, so 0 kJ/kg maps to 7.8 Btu/lb and 50 kJ/kg to 29.3. kJkg
        ' undoes both steps in reverse order.
        Return kJkg * 0.43 + 7.8
    End Function

    ''' <summary>
    ''' Convert Btu/lb to kJ/kg
    ''' </summary>
    ''' <param name="Btulb">Btu/lb Value</param>
    ''' <returns>Converted Value</returns>
    Public Function kJkg(ByVal Btulb As Double) As Double
        Return (Btulb - 7.8) / 0.43
    End Function

    ''' <summary>
    ''' Convert m/s to fpm
    ''' </summary>
    ''' <param name="ms">m/s Value</param>
    ''' <returns>Converted Value</returns>
    Public Function fpm(ByVal ms As Double) As Double
        Return ms * 196.9
    End Function

    ''' <summary>
    ''' Convert fpm to m/s
    ''' </summary>
    ''' <param name="fpm">fpm Value</param>
    ''' <returns>Converted Value</returns>
    Public Function ms(ByVal fpm As Double) As Double
        Return fpm * 0.005079
    End Function

    ''' <summary>
    ''' Convert kPa to ft_water
    ''' </summary>
    ''' <param name="kPa">kPa Value</param>
    ''' <returns>Converted Value</returns>
    Public Function ft_water(ByVal kPa As Double) As Double
        Return kPa * 0.336
    End Function

    ''' <summary>
    ''' Convert ft_water to kPa
    ''' </summary>
    ''' <param name="ft_water">ft of water Value</param>
    ''' <returns>Converted Value</returns>
    Public Function kPa(ByVal ft_water As Double) As Double
        Return ft_water * 2.97619
    End Function

    ''' <summary>
    ''' Convert Pa to inches_water
    ''' </summary>
    ''' <param name="Pa">Pa Value</param>
    ''' <returns>Converted Value</returns>
    Public Function inches_water(ByVal Pa As Double) As Double
        Return Pa * 0.00402
    End Function

    ''' <summary>
    ''' Convert inches_water to Pa
    ''' </summary>
    ''' <param name="inches_water">inches of water Value</param>
    ''' <returns>Converted Value</returns>
    Public Function Pa(ByVal inches_water As Double) As Double
        Return inches_water * 248.7562
    End Function

    ''' <summary>
    ''' Convert kW to Btu/hr
    ''' </summary>
    ''' <param name="kW">kW Value</param>
    ''' <returns>Converted Value</returns>
    Public Function Btuh(ByVal kW As Double) As Double
        Return kW * 3412
    End Function

    ''' <summary>
    ''' Convert Btu/hr to kW
    ''' </summary>
    ''' <param name="Btuh">Btu/hr Value</param>
    ''' <returns>Converted Value</returns>
    Public Function kW(ByVal Btuh As Double) As Double
        Return Btuh * 0.000293
    End Function

    ''' <summary>
    ''' Convert m^2 to ft^2
    ''' </summary>
    ''' <param name="m2">m^2 Value</param>
    ''' <returns>Converted Value</returns>
    Public Function ft2(ByVal m2 As Double) As Double
        Return m2 * 10.764
    End Function

    ''' <summary>
    ''' Convert ft^2 to m^2
    ''' </summary>
    ''' <param name="ft2">ft^2 Value</param>
    ''' <returns>Converted Value</returns>
    Public Function m2(ByVal ft2 As Double) As Double
        Return ft2 * 0.092902
    End Function

    Public Function Round_10(ByVal Value As Double) As Double
        ' Rounds up toward positive infinity to a multiple of 10: 41 gives 50, 40 stays 40, and
        ' -41 gives -40. CInt throws OverflowException for NaN or a result outside the Int32
        ' range.
        Return CInt(Math.Ceiling(Value / 10) * 10)
    End Function

    Public Function Round_100(ByVal Value As Double) As Long
        ' Same upward rounding to a multiple of 100: 101 gives 200, and -150 gives -100. CLng
        ' throws for NaN or a result past the Long range.
        Return CLng(Math.Ceiling(Value / 100) * 100)
    End Function

#End Region

#Region "Methods"

#End Region

End Class
