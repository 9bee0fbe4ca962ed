' Holds the enumerations shared by the heatpipe interfaces for coil, fin, tube, refrigerant, drain
' pan, casing and selection settings. Each member takes its declaration position from 0 unless it
' is set as an alias of another member.
Imports System.Math


Public Enum CoilType
    Water
    Referigerant
    Steam
End Enum
Public Enum OrientationType
    Horizontal
    Vertical
End Enum
Public Enum Drainpan
    None
    Flat
    Sloping
    Perforated
End Enum
''' <summary>
''' Heatpipe fin choice used by Heat_Recovery and Horseshoe; Amcoil shares Louvre's value 0, so the
''' two cannot be told apart.
''' </summary>
Public Enum FinType
    Louvre
    Ripple
    ''' <summary>
    ''' The heat-recovery name for the louvre fin: the same fin, so the same value.
    ''' </summary>
    Amcoil = Louvre
End Enum
Public Enum Eliminators
    No
    Yes
End Enum
Public Enum FinMat
    Aluminium
    Copper
    Vinyl
    Blygold
End Enum
Public Enum Tube
    Plain_Tube
    Grooved_Tube
End Enum
Public Enum Ref_Type
    R22
    R134a
    R407c
    R410a
End Enum
Public Enum TubeDia
    Tube_Dia_12mm
    Tube_Dia_16mm
    Tube_Dia_3_8
    Tube_Dia_1_2
    Tube_Dia_5_8
End Enum
''' <summary>
''' Cooling coil fin choice for Combination's Cooling_Coil_Properties, kept apart from FinMat.
''' </summary>
Public Enum FinMat_CC
    Aluminium_015_Rippled
    Aluminium_025_Rippled
    Aluminium_040_Rippled
    Aluminium_Vinyl_Coated_015_Rippled
    Aluminium_015_Louvre
    Aluminium_025_Louvre
    Aluminium_Vinyl_Coated_015_louvre
    Copper_015_Rippled
    Copper_025_Rippled
    Copper_015_Louvre
    Copper_025_Louvre
    None
End Enum
Public Enum OptHeating
    No
    Yes
End Enum
''' <summary>
''' Costing takes this enum rather than Drainpan; None aliases No_Drainpan at 0.
''' </summary>
Public Enum DrainpanType
    No_Drainpan
    Flat_Drainpan_Galvanised_Sheet
    Flat_Drainpan_Stainless_Sheet
    Sloping_Drainpan_Galvanised_Sheet
    Sloping_Drainpan_Stainless_Sheet
    Perforated_Base_Galvanised_Sheet
    Perforated_Base_Stainless_Sheet
    None = No_Drainpan
End Enum
Public Enum CasingMat
    Galvanised
    Stainless_304
    Stainless_316
    ''' <summary>
    ''' Rolled mild steel held to stock is the galvanised sheet, costed at 5.65 as value 0.
    ''' </summary>
    Mild_Steel = Galvanised
End Enum
''' <summary>
''' Horizontal_Only and Vertical_Only each have one member, so passing one only picks the matching
''' Heatpipe_Properties overload in Heat_Recovery.
''' </summary>
Public Enum Horizontal_Only
    Horizontal_Heatpipe
End Enum

Public Enum Vertical_Only
    Vertical_Heatpipe
End Enum
Public Enum SelectionMode_Air
    Dry_Bulb
    Duty
End Enum
Public Enum SelectionMode_Fluid
    Fluid_Flow_Rate
    Fluid_Off
End Enum
Public Enum PerformanceSetting
    Optimise
    Fixed
    Maxium
    Number
    Calculate
End Enum
Public Enum FixedSetting
    Fixed
End Enum
Public Enum CalculateSetting
    Calculate
End Enum
Public Enum Glycol_Type
    EGS
    PGS
    None
End Enum
Public Enum ApplicationType
    UK
    Dubai
End Enum
