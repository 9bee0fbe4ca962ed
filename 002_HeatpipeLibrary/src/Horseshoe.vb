' Declares the members of a heatpipe with pre-cool and re-heat sections and a cooling coil. Air-on
' states for each section and the heatpipe air-off state can each be given by wet bulb or by
' relative humidity, and coil size is given through Heatpipe_Properties. Go then runs without
' arguments. The savings, the Var properties and Error_List expose values read-only, and Straight
' extends this interface.
#Region "Heatpipe_Horseshoe Interface"

#Region "Interface"

Public Interface Horseshoe

    Sub Air_On_Heatpipe_PrecoolWB( _
            ByVal Dry_Bulb As Double, _
            ByVal Wet_Bulb As Double _
        )
    Sub Air_On_Heatpipe_PrecoolRH( _
            ByVal Dry_Bulb As Double, _
            ByVal Relative_Humidity As Double _
            )
    Sub Air_On_Heatpipe_ReheatWB( _
            ByVal Dry_Bulb As Double, _
            ByVal Wet_Bulb As Double _
        )
    Sub Air_On_Heatpipe_ReheatRH( _
            ByVal Dry_Bulb As Double, _
            ByVal Relative_Humidity As Double _
            )
    Sub Air_Off_Heatpipe_WB( _
            ByVal Dry_Bulb As Double, _
            ByVal Wet_Bulb As Double _
            )
    Sub Air_Off_Heatpipe_RH( _
            ByVal Dry_Bulb As Double, _
            ByVal Rel_Humidity As Double _
            )
    Sub Air_Off_Cooling_Coil( _
        ByVal Dry_Bulb As Double _
        )
    ''' <summary>
    ''' The seven-argument overload adds row count and fins per inch; this one takes neither.
    ''' </summary>
    Sub Heatpipe_Properties( _
        ByVal Coil_Height_mm As Double, _
        ByVal Coil_Width_mm As Double, _
        ByVal Air_Flow_Rate As Double, _
        ByVal Fin_Material As FinMat, _
        ByVal Fin_Type As FinType _
        )
    Sub Heatpipe_Properties( _
    ByVal Coil_Height_mm As Double, _
    ByVal Coil_Width_mm As Double, _
    ByVal Air_Flow_Rate As Double, _
    ByVal Fin_Material As FinMat, _
    ByVal Fin_Type As FinType, _
    ByVal No_Of_Rows As Integer, _
    ByVal Fins_Per_Inch As Integer _
    )

    Sub Go()
    Sub BinData()
    Sub Authentication( _
        ByVal Username As String, _
        ByVal Password As String _
    )

    ''' <summary>
    ''' Costs by casing material alone; Straight adds drain pan, orientation and eliminators.
    ''' </summary>
    Sub Costing(ByVal Casing_Material As CasingMat)

    '********* PROPERTIES ***********

    Property Country() As Country

    Property WorkingFluid() As String

    ReadOnly Property Var1() As Double
    ReadOnly Property Var2() As Double
    ReadOnly Property Var3() As Double
    ReadOnly Property Var7() As Double
    ReadOnly Property Var8() As Double
    ReadOnly Property Var9() As Double
    ReadOnly Property Pre_Cool_Saving() As Double
    ReadOnly Property Re_Heat_Saving() As Double
    Property OptWetBulb() As Boolean
    Property OptSelection() As Boolean
    Property OptCoolingCoil() As Boolean

    ''' <summary>
    ''' Air flow and width can also be set directly, besides through Heatpipe_Properties' arguments.
    ''' </summary>
    Property Air_Flow_Rate() As Double
    Property Width() As Double
    Property OptUseDesignConditions() As Boolean
    Property optWater() As Boolean
    ''' <summary>
    ''' Pre-cool air-on state held as an AirProperties object, readable and settable alongside the
    ''' Sub-based setters.
    ''' </summary>
    Property Air_on_Heatpipe_Precool_Properties() As AirProperties
    Property OptCooling() As Boolean
    ReadOnly Property Error_List() As ArrayList

    ''' <summary>
    ''' These payback overloads are named Payback_calulation, unlike Heat_Recovery's
    ''' Payback_Calculation; the second adds an exchange rate.
    ''' </summary>
    Sub Payback_calulation(ByVal Country As Country, ByVal Energy_Cost As Double, ByVal Annual_Running_Hours As Double)
    Sub Payback_calulation(ByVal Country As Country, ByVal Exchange_Rate As Double, ByVal Energy_Cost As Double, ByVal Annual_Running_Hours As Double)
    Property Coating() As CoatingType
End Interface
#End Region

#End Region
