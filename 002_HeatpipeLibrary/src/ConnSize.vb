''' <summary>
''' Connection sizes in millimetres or inches, numbered from 0 upward starting at 15 mm.
''' </summary>
Public Enum ConnSize
    _15mm
    _22mm
    _Half_Inch
    _Three_Quater_Inch
    _1_Inch
    _1_Quater_Inch
    _1_Half_Inch
    _2_Inch
    _2_Half_Inch
    _3_Inch
End Enum
