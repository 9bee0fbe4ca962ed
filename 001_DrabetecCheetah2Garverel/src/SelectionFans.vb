''' <summary>
''' The part of Selection that selects each candidate fan the DataLayer finds.
''' </summary>
Partial Public Class Selection
    ''' <summary>Selects the fans of Info.FanGroups; each is reported through OnFanSelected or OnFanUnSelected.</summary>
    Public Sub SelectFans(Info As GarverelSelectionInformation, Optional DoAeroDynamic As Boolean = True)
        GetData(Info, DoAeroDynamic)
    End Sub

    ''' <summary>
    ''' With AllowMultipleFans, the fan is tried in each grid of fans that fits the plenum instead of on its own,
    ''' and is rejected when none fits.
    ''' </summary>
    Private Sub DataLayer_OnFanFound(Fan As GarverelFan, ByRef Selected As Boolean, ByRef Cancel As Boolean) Handles DataLayer.OnFanFound
        If Not CType(Fan.SelectionInformation, GarverelSelectionInformation).AllowMultipleFans Then
            Selected = SelectFan(Fan, Cancel)
            Return
        End If
        Dim WallFans As List(Of GarverelFan) = FanWallFans(Fan)
        If WallFans.Count = 0 Then
            Fan.RejectionText = "No Fan Wall Layout Fits The Plenum"
            RaiseEvent OnFanUnSelected(Fan, Cancel)
        End If
        For Each WallFan As GarverelFan In WallFans
            If SelectFan(WallFan, Cancel) Then Selected = True
            If Cancel Then Return
        Next
    End Sub

    ''' <summary>
    ''' Selects the fan to its duty (when AeroDynamic), finalises it and raises OnFanSelected, counted in
    ''' ResultCount, or OnFanUnSelected. Returns whether it was selected.
    ''' </summary>
    Private Function SelectFan(Fan As GarverelFan, ByRef Cancel As Boolean) As Boolean
        Dim FanOk As Boolean = True
        If AeroDynamic Then
            Dim aero As New AeroDynamicSelection
            FanOk = aero.AerodynamicSelection(Fan, Fan.SelectionInformation, Nothing) = Constants.SelectionResult.selected
        End If
        FinaliseFan(Fan, FanOk)
        If FanOk Then
            ResultCount += 1
            RaiseEvent OnFanSelected(Fan, Cancel)
        Else
            RaiseEvent OnFanUnSelected(Fan, Cancel)
        End If
        Return FanOk
    End Function

    ''' <summary>
    ''' The fan wall's layouts are the grids of up to ten fans that IsSensibleLayout accepts and that hold more
    ''' fans than the redundant ones; a layout is viable when its fans, side by side, fit the plenum. For each
    ''' viable layout, a copy of the fan carrying the wall with that layout, its MultipleFanQty, and the volume
    ''' shared among the fans that run while the redundant ones stand by.
    ''' </summary>
    Private Function FanWallFans(Fan As GarverelFan) As List(Of GarverelFan)
        Dim Info As GarverelSelectionInformation = CType(Fan.SelectionInformation, GarverelSelectionInformation)
        Dim Wall As New FanWall With {.PlenumWidth = Info.PlenumWidth, .PlenumHeight = Info.PlenumHeight, .RedundantFans = Info.RedundantFans,
                                      .BackflowCompensation = Info.BackflowCompensation, .MinimumNumberOfFans = Info.RedundantFans + 1}
        For Rows As Integer = 1 To 10
            For Columns As Integer = 1 To 10 \ Rows
                If Rows * Columns <= Info.RedundantFans OrElse Not IsSensibleLayout(Rows, Columns, Rows * Columns) Then Continue For
                Wall.Layouts.Add(New FanWallLayout With {
                    .Layout = Rows & "x" & Columns, .NumberOfRows = Rows, .NumberOfColumns = Columns, .PossibleNumberOfFans = Rows * Columns,
                    .MinimumPhysicalSpaceWidth = Columns * Fan.Width, .MinimumPhysicalSpaceHeight = Rows * Fan.Height,
                    .Viable = Columns * Fan.Width <= Info.PlenumWidth AndAlso Rows * Fan.Height <= Info.PlenumHeight})
            Next
        Next
        Dim WallFans As New List(Of GarverelFan)
        For i As Integer = 0 To Wall.Layouts.Count - 1
            If Not Wall.Layouts(i).Viable Then Continue For
            Dim WallFan As GarverelFan = Helpers.Clone(Fan, True)
            WallFan.FanWall = Helpers.Clone(Wall, True)
            WallFan.FanWall.Layout = WallFan.FanWall.Layouts(i)
            WallFan.FanWall.NumberOfFans = WallFan.FanWall.Layout.PossibleNumberOfFans
            WallFan.MultipleFanQty = WallFan.FanWall.NumberOfFans
            WallFan.SelectionInformation.Volume = Info.Volume / (WallFan.MultipleFanQty - Info.RedundantFans)
            WallFans.Add(WallFan)
        Next
        Return WallFans
    End Function
End Class
