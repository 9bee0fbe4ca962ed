''' <summary>
''' Wraps a list of Attenuator objects with indexed access and a count, and Add stamps each new
''' item's Index with its position in the list.
''' </summary>
<Serializable()> Public Class Attenuators

    Public Attenuators As New List(Of Attenuator)
    Public ActiveAttenuator As Attenuator

    Default Public Overridable ReadOnly Property Item(ByVal index As Integer) As Attenuator
        Get
            Return Attenuators.Item(index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return Attenuators.Count
        End Get
    End Property

    Public Overridable Function Add(ByVal Attenuator As Attenuator) As Integer
        Attenuators.Add(Attenuator)
        ' Index is set after the add, so the first item gets 0; Clear does not reset
        ' ActiveAttenuator.
        Attenuator.Index = Attenuators.Count - 1
        Return Attenuator.Index
    End Function
    Public Overridable Sub Clear()
        Attenuators.Clear()
    End Sub

End Class
