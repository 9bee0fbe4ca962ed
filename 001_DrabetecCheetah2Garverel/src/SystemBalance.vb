''' <summary>
''' Keeps a base fan and a collection of interest points, each produced by Helpers.Clone from the
''' base fan current at the time. Assigning BaseFan, including through the one-argument constructor,
''' clears every stored point. RemoveInterestPoint deletes only the first entry whose Equals matches
''' and does nothing when none does.
''' </summary>
Public Class SystemBalance
    Private _BaseFan As GarverelFan

    Property BaseFan() As GarverelFan
        Get
            Return _BaseFan
        End Get
        Set(value As GarverelFan)
            _BaseFan = value
            InterestPoints.Clear()
        End Set
    End Property

    Public InterestPoints As New CheetahCollection

#Region "New"
    Public Sub New()

    End Sub
    Public Sub New(Fan As GarverelFan)
        BaseFan = Fan
    End Sub
#End Region

#Region "Methods"
    Public Function AddInterestPoint() As GarverelFan
        Dim InterestPoint As GarverelFan
        InterestPoint = Drabetec.Cheetah2.Helpers.Clone(BaseFan, True)
        InterestPoints.Add(InterestPoint)
        Return InterestPoint
    End Function
    Public Sub RemoveInterestPoint(ByVal InterestPoint As GarverelFan)
        For i = 0 To InterestPoints.Count - 1
            If InterestPoints.Item(i).Equals(InterestPoint) Then
                InterestPoints.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub
#End Region

End Class
