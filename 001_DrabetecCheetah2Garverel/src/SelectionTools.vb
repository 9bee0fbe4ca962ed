' Shared helpers for Garverel fans. One estimates drive power loss by interpolating a
' percentage-loss curve against fan shaft power; the other turns a bearing load into the
' one-letter code used in fan descriptions and price keys.
Imports Drabetec.Cheetah2
Public Class SelectionTools
    Public Shared Function CalculateDriveLoss(ByVal Fan As GarverelFan, ByVal MatchPole As Integer) As Double
        ' The power is converted to BkW so it lies on the same scale as PowerPts.
        Dim FanBkW As Double = Conversion.ChangePowerUnit(Fan.SelectionPower, Fan.SelectionInformation.PowerUnit, Constants.PowerUnit.BkW, False)
        Dim PowerPts() As Double = {0.2, 0.3, 0.45, 0.6, 0.75, 1.5, 2.2, 3, 4.5, 6, 7.5, 15, 22.5, 30, 45, 60, 75, 150, 225, 300, 450}
        Dim LossPts() As Double
        ' A MatchPole of 2 selects the higher loss table, and every other pole count uses the
        ' lower one.
        If MatchPole = 2 Then
            LossPts = {24, 20, 17.5, 15, 14, 11.2, 10, 9.2, 8.4, 7.9, 7.6, 7, 6.6, 6.5, 6.4, 6.3, 6.2, 6, 6, 6, 6}
        Else
            LossPts = {15, 13.5, 11.5, 10, 9.2, 7.4, 6.6, 6, 5.6, 5.3, 5.1, 4.6, 4.4, 4.3, 4.2, 4.1, 4, 4, 4, 4, 4}
        End If

        Dim Cubic As New CubicSpline(PowerPts, LossPts)

        Dim DriveLoss As Double = Cubic.getValue(FanBkW)

        ' The percentage becomes an absolute loss equal to FanBkW × loss / 100. A 4-pole fan at 30
        ' BkW hits table point 4.3, giving 1.29 BkW.
        DriveLoss = (1 + DriveLoss / 100) * FanBkW - FanBkW

        Return DriveLoss
    End Function


    Public Shared Function BearingLoadToShortString(BearingLoad As Constants.BearingLoad) As String
        Select Case BearingLoad
            Case Constants.BearingLoad.Extended
                Return "X"
            Case Constants.BearingLoad.High
                Return "H"
            Case Constants.BearingLoad.Low
                Return "L"
            Case Constants.BearingLoad.Medium
                Return "M"
            ' Unlisted loads return an empty string, so callers append nothing.
            Case Else
                Return ""
        End Select
    End Function

End Class
