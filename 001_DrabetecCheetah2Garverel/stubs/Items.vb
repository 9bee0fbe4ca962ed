' Stand-in for the host framework's item classes (the real Drabetec.Cheetah2 framework is not to be had).
' Only the members the plug-in and its DataLayer use.
<Serializable()> Public Class IndexItem
    Public Index As Integer
End Class

''' <summary>An item with its own Guid, made when the item is.</summary>
<Serializable()> Public Class BaseItem
    Inherits IndexItem
    Public Guid As Guid = Guid.NewGuid()
End Class

<Serializable()> Public Class CheetahCollection
    Private ReadOnly List As New List(Of BaseItem)
    Default Public ReadOnly Property Item(ByVal index As Integer) As BaseItem
        Get
            Return List(index)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return List.Count
        End Get
    End Property
    ''' <summary>Sets the item's Index to its position and returns it.</summary>
    Public Function Add(ByVal Item As BaseItem) As Integer
        List.Add(Item)
        Item.Index = List.Count - 1
        Return Item.Index
    End Function
    Public Sub RemoveAt(ByVal index As Integer)
        List.RemoveAt(index)
    End Sub
    Public Sub Clear()
        List.Clear()
    End Sub
End Class

<Serializable()> Public Class Motor
    Inherits BaseItem
    Public Property Description As String
    Public Property RatedSpeed As Integer
    ''' <summary>Rated shaft power in kW.</summary>
    Public Property RatedPower As Double
    ''' <summary>Full-load efficiency, 0 to 1.</summary>
    Public Property Efficiency As Double
End Class

''' <summary>The motors found for a fan, and the one it uses.</summary>
<Serializable()> Public Class Motors
    Inherits CheetahCollection
    Public ActiveMotor As Motor
End Class

<Serializable()> Public Class Accessory
    Inherits BaseItem
End Class

''' <summary>The host's base for a plug-in's selection entry point.</summary>
Public Class SimpleSelection
End Class
