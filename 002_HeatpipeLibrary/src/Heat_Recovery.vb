' Declares the members of a heat recovery heatpipe set between a supply airstream and an extract
' airstream. Geometry, on-coil conditions for both streams and the supply-off target are set
' through overloaded Subs, and Go takes no arguments. Var5, Var6 and Error_List expose values
' read-only. Payback, costing and authentication are separate calls.
#Region "Heat_Recovery Interface"

#Region "Description"


#End Region

#Region "Namespaces"
Imports Microsoft.VisualBasic
#End Region

#Region "Classes"

Public Interface Heat_Recovery


#Region "Properties"
    ReadOnly Property OptSelection() As Boolean
    Property optWater() As Boolean
    Property WorkingFluid() As String
    Property OptUseDesignConditions() As Boolean
    Property OptCooling() As Boolean
    ReadOnly Property Var5() As Double
    ReadOnly Property Var6() As Double
    Property Coating() As CoatingType
    ReadOnly Property Error_List() As ArrayList
#End Region

#Region "Methods"


#Region "Heat Recovery"
    ''' <summary>
    ''' The one-member Vertical_Only argument only chooses this overload: separate supply and
    ''' extract heights share one width.
    ''' </summary>
    Sub Heatpipe_Properties( _
        ByVal Fin_Material As FinMat, _
        ByVal Fin_Type As FinType, _
        ByVal Vertical As Vertical_Only, _
        ByVal Supply_Height As Double, _
        ByVal Extract_Height As Double, _
        ByVal Width As Double, _
        ByVal Air_Volume_Supply As Double, _
        ByVal Air_Volume_Extract As Double _
        )
    ''' <summary>
    ''' Horizontal counterpart: separate supply and extract widths share one height.
    ''' </summary>
    Sub Heatpipe_Properties( _
    ByVal Fin_Material As FinMat, _
    ByVal Fin_Type As FinType, _
    ByVal Horizontal As Horizontal_Only, _
    ByVal Supply_Width As Double, _
    ByVal Extract_Width As Double, _
    ByVal Height As Double, _
    ByVal Air_Volume_Supply As Double, _
    ByVal Air_Volume_Extract As Double _
     )
    ''' <summary>
    ''' Each stream's on-coil state is given either with a wet bulb or with a relative humidity.
    ''' </summary>
    Sub Supply_OnWB( _
            ByVal Dry_Bulb As Double, _
            ByVal Wet_Bulb As Double _
            )
    Sub Supply_OnRH( _
            ByVal Dry_Bulb As Double, _
            ByVal Relative_Humidity As Double _
             )
    Sub Extract_OnWB( _
             ByVal Dry_Bulb As Double, _
             ByVal Wet_Bulb As Double _
                 )
    Sub Extract_OnRH( _
                 ByVal Dry_Bulb As Double, _
                 ByVal Relative_Humidity As Double _
                 )
    Sub Supply_Off( _
                 ByVal Dry_Bulb As Double _
                 )
    ''' <summary>
    ''' Alternative to a dry-bulb target: the supply-off state given as an efficiency, passed as a
    ''' whole number.
    ''' </summary>
    Sub Supply_Off( _
        ByVal Efficiency As Long _
    )
    Sub Go()
    Sub Payback_Calculation( _
                    ByVal Country As Country, _
                    ByVal Energy_Cost As Double, _
                    ByVal Annual_Running_Hours As Double _
                    )
    ''' <summary>
    ''' Adds an exchange rate to the three-argument payback overload.
    ''' </summary>
    Sub Payback_Calculation( _
                ByVal Country As Country, _
                ByVal Exchange_Rate As Double, _
                ByVal Energy_Cost As Double, _
                ByVal Annual_Running_Hours As Double _
        )

    Sub Authentication( _
        ByVal Username As String, _
        ByVal Password As String _
        )
    Sub Costing( _
    ByVal Casing_Material As CasingMat, _
    ByVal DrainpanType As DrainpanType, _
    ByVal OptEliminators As Eliminators)
#End Region


#End Region

End Interface
#End Region

#End Region
