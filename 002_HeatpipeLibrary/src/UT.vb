''' <summary>
''' Two-valued unit system choice, SI or IMP; SI is value 0.
''' </summary>
Public Enum UT
    SI
    IMP
End Enum
