''' <summary>
''' Indexed, serializable list of Drive results that also tracks a chosen ActiveDrive and a
''' RejectionString.
''' </summary>
<Serializable()> Public Class Drives
    Public items As New List(Of Drive)
    Default Public Overridable ReadOnly Property Item(ByVal index As Integer) As Drive
        Get
            Return items(index)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return items.Count
        End Get
    End Property
    ''' <summary>
    ''' Add stamps each drive's Index with its position in the list, so the index the caller gets
    ''' back equals the drive's Index.
    ''' </summary>
    Public Overridable Function Add(ByVal Drive As Drive) As Integer
        items.Add(Drive)
        Drive.Index = items.Count - 1
        Return Drive.Index
    End Function
    ''' <summary>
    ''' Clear only empties the list; ActiveDrive and RejectionString keep their values.
    ''' </summary>
    Public Overridable Sub Clear()
        items.Clear()
    End Sub
    Public ActiveDrive As Drive
    Public RejectionString As String
End Class
