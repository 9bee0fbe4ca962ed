''' <summary>
''' Serializable accessory type that adds a suggested quantity to the members it inherits from
''' Accessory.
''' </summary>
<Serializable()> _
Public Class GarverelAccessory
    Inherits Accessory
    Public SuggestedQuantity As Integer
#Region "New"
    Public Sub New()

    End Sub
#End Region

End Class
