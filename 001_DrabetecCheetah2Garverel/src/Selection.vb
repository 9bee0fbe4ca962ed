' Runs one Garverel fan selection against an OleDb database through DataLayer and finishes each
' candidate fan. GetData opens the shared Connection, resets ResultCount, lets DataLayer.GetData
' do the lookup, raises OnFanSelectionComplete and closes the connection in all cases. FinaliseFan
' runs a chain of stages: motor, belt reselection at motor speed, operating range, speed limits,
' sound, FEI, energy and chart styling. Each stage runs only while FanOk is still True. Every
' DataLayer call here needs Connection open, which holds only inside GetData.
Imports Drabetec.Cheetah2
Imports System.Data.OleDb
Imports System.Drawing

Partial Public Class Selection
    Private WithEvents DataLayer As New DataLayer
    ''' <summary>
    ''' A single connection is shared by every DataLayer call in this class and is opened and closed
    ''' only by GetData.
    ''' </summary>
    Public Connection As New OleDbConnection(My.Settings.garverelConnectionString)

    ''' <summary>
    ''' Holds the DoAeroDynamic flag passed to GetData for the length of that call.
    ''' </summary>
    Private AeroDynamic As Boolean

    ''' <summary>
    ''' Cancel is passed ByRef so a handler can set it and the change is visible to the code raising
    ''' the event.
    ''' </summary>
    Public Event OnFanSelected(ByVal Fan As GarverelFan, ByRef Cancel As Boolean)
    Public Event OnFanUnSelected(ByVal Fan As GarverelFan, ByRef Cancel As Boolean)
    Public Event OnFanSelectionComplete(ResultCount As Integer)
    Public ResultCount As Integer = 0
    Public Debug As Boolean = False


    ''' <summary>
    ''' True for the fixed small grids 1x1, 1x2, 1x3, 1x4, 2x1 and 2x2 whatever the fan count. For
    ''' more than four fans it is also True when columns are at least rows, cells are at most 10,
    ''' and either there are more fans than columns or there is one row. Because And binds tighter
    ''' than Or, 6 fans in 2 rows by 3 columns passes, while 3 rows by 2 columns fails on col &gt;=
    ''' row.
    ''' </summary>
    Private Function IsSensibleLayout(ByVal row As Integer, ByVal col As Integer, ByVal numberoffans As Integer) As Boolean
        Return (row = 1 And col = 2 Or row = 2 And col = 1 Or row = 1 And col = 3 Or
               row = 2 And col = 2 Or row = 1 And col = 4 Or row = 1 And col = 1) _
               Or (numberoffans > 4 And col >= row And (numberoffans > col Or row = 1) And col * row <= 10)
    End Function

    Private Sub FinaliseFan(Fan As GarverelFan, ByRef FanOk As Boolean)
        If FanOk Then
            ' A motor count above zero counts as success; zero rejects the fan with code 7000.
            FanOk = DataLayer.MotorSelection(Fan, Connection, Fan.Poles, Nothing) > 0
            If Not FanOk Then
                Fan.RejectionText = "7000 - No Motor Found"
                Fan.RejectionResult = 7000
                FanOk = False
            Else
                Dim Motor = Fan.Motors.ActiveMotor

                ' A belt-driven, non-EC fan not running at the motor's rated speed is reselected
                ' at exactly that speed by switching the selection type to speed. The fan survives
                ' only if the aerodynamic selection reports selected.
                If Fan.SelectionInformation.DriveType = Constants.DriveType.belt AndAlso Fan.SelectionSpeed <> Motor.RatedSpeed AndAlso Not Fan.IsEC Then
                    Fan.SelectionSpeed = Motor.RatedSpeed
                    Fan.SelectionInformation.SelectionType = Constants.SelectionType.speed
                    Dim aero As New AeroDynamicSelection
                    FanOk = aero.AerodynamicSelection(Fan, Fan.SelectionInformation, Nothing) = Constants.SelectionResult.selected
                End If

                If FanOk Then
                    ' The wide-open volume must lie strictly between the curve set's minimum and
                    ' maximum, and the selected curve's intercept must not have stalled.
                    Fan.RecommendedOperatingRange = (Fan.SelectionWideOpenVolume > Fan.Curves.MinimumWOV And
                    Fan.SelectionWideOpenVolume < Fan.Curves.MaximumWOV AndAlso
                   Not Fan.Curves.SelectedCurve?.InterceptHasStalled)
                End If
            End If
        End If


        ' Only centrifugal, tehc and doorpak fans go through the limits filter, and speeds of
        ' 10000 or more are rejected without querying it.
        If FanOk And (Fan.FanType = Constants.FanType.centrifugal Or Fan.FanType = Constants.FanType.tehc Or Fan.FanType = Constants.FanType.doorpak) Then
            If Fan.SelectionSpeed < 10000 Then
                FanOk = DataLayer.ApplyLimitsFilter(Fan, Connection)
            Else
                FanOk = False
            End If
            If Not FanOk Then
                Fan.RejectionText = "2000 - No Suitable Class Found For Operating Speed (" & Math.Round(Fan.SelectionSpeed) & ") or Below Minimum Speed "
            End If
        End If

        If FanOk Then
            DataLayer.SoundSelection(Fan, Connection)
        End If

        If FanOk Then
            If Fan.IsEC Then
                Fan.FEI = FEI.CalculateFEI(Fan, Constants.PressureType.Static, True, False)
            End If
        End If

        If FanOk = True Then
            ' Fans in group "eBNC" skip the energy calculation. Otherwise its SFP and kWh replace
            ' the selection values only when positive, so a zero result leaves the earlier figures
            ' in place.
            If Fan.FanGroupId <> "eBNC" Then
                Dim energycalculater As New EnergyCalculation(Constants.EnergyCalculationPowerType.PressureFan, 1, True, 20000, 0.24, EnergyCalculation.ErPImpellerType.None, Constants.InstallationType.A, EnergyCalculation.ErPMethod.Total)
                energycalculater.CalculateEnergy(Fan, Nothing)
                Fan.Energy = energycalculater.Output
                If Fan.Energy.SpecificFanPower > 0 Then
                    Fan.SelectionSpecificFanPower = Fan.Energy.SpecificFanPower
                End If
                If Fan.Energy.KWh > 0 Then
                    Fan.SelectionInputPower = Fan.Energy.KWh
                End If
            End If
        End If

        ' These settings override the defaults set in the GarverelFan constructor.
        If FanOk Then
            With Fan.ChartOptions
                .MinSpaceRight = 30
                .MinSpace = 60
                .ShowMinimumMaximumWOVCurves = True
                .ColorWOV = Drawing.Color.White
                .DashOffWOV = 5
                .DashOnWOV = 5
                .ColorPressure = Color.FromArgb(0, 0, 0)
                .ColorPower = Color.FromArgb(0, 0, 139)
                ' This must follow the ColorPower assignment, since it copies the colour just set.
                .ColorInputPower = .ColorPower
                .ColorEfficiency = Color.FromArgb(0, 128, 0)
                .ColorSFP = Color.FromArgb(0, 128, 0)
                .ColorWOV = Color.White
                .ColorSystem = Color.FromArgb(255, 0, 0)
                .ColorDutyPointSelected = Color.FromArgb(255, 0, 0)
                .ColorDutyPointRequested = Color.FromArgb(0, 0, 0)
                .LimitSFPByMinumumVolume = True
                .ShowPitchAngleLabels = False
                .ShowDynamicPressureCurve = False
                .ShowInterpolatedCurve = True
                ' ShowPitchAngleLabels was set False just above, so this resolves to True;
                ' swapping the two lines would change the result.
                .ShowPitchAngleLabelsAllCurves = Not .ShowPitchAngleLabels
                ' EC fans label their curves in volts, and all others in degrees.
                .CurveReferenceSuffix = If(Fan.IsEC, "V", "°")
                .PitchAngleLabelFormat = "0.#"
                ' Any drive other than direct switches to a speed chart on a percent scale with
                ' labels on every curve.
                If Fan.SelectionInformation.DriveType <> Constants.DriveType.direct Then
                    .ChartType = Constants.ChartType.speed
                    .ScaleType = Constants.ScaleType.percent
                    .ColorSelected = Color.DarkRed
                    .ShowCurveReferenceLabelsAllCurves = True
                    .ShowCurveReferenceLabels = True
                    .ShowInterpolatedCurve = True
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Groups is not used, and the call is forwarded to GetData.
    ''' </summary>
    Public Function Selection2(Info As GarverelSelectionInformation, Groups As ArrayList, Optional DoAeroDynamic As Boolean = True) As GarverelFan
        Return GetData(Info, DoAeroDynamic)
    End Function

    Public Function GetData(Info As GarverelSelectionInformation, Optional DoAeroDynamic As Boolean = True) As GarverelFan
        Try
            AeroDynamic = DoAeroDynamic

            ' The connection opens before the DataLayer call. Finally closes it even if opening or
            ' selection throws, and with no Catch the exception still reaches the caller.
            Connection.Open()

            ResultCount = 0

            Dim Fan = DataLayer.GetData(Info, Connection)

            ' The event fires only when DataLayer.GetData returned without throwing, and it
            ' carries ResultCount as it stands at that moment.
            RaiseEvent OnFanSelectionComplete(ResultCount)

            GetData = Fan

        Finally
            Connection.Close()
        End Try

    End Function

End Class
