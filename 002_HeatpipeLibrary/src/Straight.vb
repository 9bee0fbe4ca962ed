' Extends Horseshoe with a Costing overload adding drain pan, orientation and eliminator choices.
#Region "Interface"

Public Interface Straight
    Inherits Horseshoe

#Region "Methods"
    Sub Costing(ByVal Casing_Material As CasingMat, ByVal DrainpanType As DrainpanType, ByVal Orientation As OrientationType, ByVal OptEliminators As Eliminators)


#End Region


End Interface


#End Region
