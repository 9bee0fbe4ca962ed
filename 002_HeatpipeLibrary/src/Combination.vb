' Declares the members of a heatpipe that pre-cools air ahead of a cooling coil. Air-off
' conditions, the fluid side, coil geometry and costing factors each come in through separate
' members. go takes no arguments and returns nothing, so any input it uses must already be held by
' the implementing object.
#Region "Heatpipe_Combination Interface"

#Region "Description"


#End Region

#Region "Namespaces"
Imports System.Math

#End Region


#Region "Classes"

Public Interface Combination

#Region "Methods"

#Region "Air Pre-Cooling with Heatpipe & Cooling Coil"

    Sub Air_Off_Heatpipe_Precool( _
    ByVal Dry_Bulb As Double, _
    ByVal Wet_Bulb As Double _
    )
    Sub Air_Off_Cooling_Coill( _
    ByVal Dry_Bulb As Double _
    )
    ''' <summary>
    ''' The overloads select the fluid: water given by inlet and outlet temperature, or refrigerant
    ''' given by evaporating temperature, tube and refrigerant type.
    ''' </summary>
    Sub Fluid_Side_Data( _
    ByVal Inlet_Water_Temp As Double, _
    ByVal Outlet_Water_Temp As Double _
    )
    Sub Fluid_Side_Data( _
    ByVal Evaporating_Temperture As Double, _
    ByVal Tube_Type As Tube, _
    ByVal RefType As Ref_Type _
    )
    Sub Cooling_Coil_Properties( _
    ByVal Finned_Height_mm As Long, _
    ByVal Finned_Width_mm As Long, _
    ByVal Air_Flow_Rate As Double, _
    ByVal Fin_Material As FinMat_CC, _
    ByVal Tube_Dia As TubeDia _
    )
    Sub go()
    Sub Costing( _
    ByVal Casing_Material As CasingMat, _
    ByVal DrainpanType As DrainpanType, _
    ByVal Rows_HP As Integer, _
    ByVal BC As Double, _
    ByVal LC As Double, _
    ByVal SM As Double, _
    ByVal Leminar As Double, _
    ByVal SPC As Double, _
    ByVal BlockLab As Double, _
    ByVal HeatpipeLab As Double _
    )

    Property Tube_Type() As Tube
    Property Refrigerant_Type() As Ref_Type
    Property Coating() As CoatingType
#End Region

#End Region

End Interface
#End Region

#End Region
