''' <summary>
''' Serializable duct section record with type enums and text labels, sizes, and per-band dB
''' corrections.
''' </summary>
<Serializable()>
Public Class DuctWorkSection
    Inherits IndexItem
    Public DuctType As Constants.DuctType
    Public SubDuctType As Constants.SubDuctType
    Public DuctTypeStr As String
    Public SubDuctTypeStr As String
    Public DuctWidth As Double
    Public DuctHeight As Double
    Public DuctLength As Double
    ''' <summary>
    ''' A VB array declared with upper bound 7 has eight slots, indexed 0 to 7.
    ''' </summary>
    Public CorrectionsdB(7) As Double
End Class
