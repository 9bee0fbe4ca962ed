''' <summary>
''' Coating choice for fins or case; None is value 0, the default.
''' </summary>
Public Enum CoatingType
    None
    Blygold_Fins
    Heresite_Fins
    Blygold_Case
    Heresite_Case
    Thermo_Guard_Fins
    Bronze_Glow_Fins
    Bronze_Glow_Case
End Enum
