' Describes one Garverel fan: its catalogue and test data, drive, bearing, AMCA marks and wall
' layout, plus the chart defaults it starts with. The constructor replaces SelectionInformation
' with a GarverelSelectionInformation and fills ChartOptions with colours, plot range, pane layout
' and the efficiency and power contour lists. FullDescription and PriceIndex are computed on each
' read from Description or SKU, the selected pitch angle, FanStyle, FanClass and a one-letter
' bearing code from SelectionTools.
Imports System.Math
Imports System.Drawing

<Serializable()>
Public Class GarverelFan
    Inherits Fan

#Region "New"
    Public Sub New()
        ' FullDescription casts SelectionInformation to GarverelSelectionInformation to read
        ' Bearing, so this type must be in place before a direct-drive description is built.
        SelectionInformation = New GarverelSelectionInformation
        With ChartOptions
            .ColorPressure = Drawing.Color.FromArgb(255, 36, 92, 175)
            .ColorPower = Drawing.Color.FromArgb(255, 0, 153, 0)
            .ColorEfficiency = Drawing.Color.FromArgb(255, 254, 0, 2)
            .ColorDynamic = Drawing.Color.FromArgb(255, 255, 153, 0)
            .ColorSystem = Drawing.Color.FromArgb(255, 0, 102, 255)
            .ColorSound = Drawing.Color.FromArgb(255, 0, 0, 255)
            .ColorSFP = Drawing.Color.FromArgb(255, 0, 0, 255)
            .ColorSelected = Color.Transparent
            .ColorMaxSpeed = Drawing.Color.FromArgb(255, 36, 92, 175)
            .PlotStartPoint = 1
            .PlotEndPoint = 28
            ' The maximum-speed override is a multiple of the selection speed, so a fan selected
            ' at 1000 rpm gets 1500.
            .OverrideMaximumSpeedToFactorOfSelectionSpeed = 1.5
            .CustomCombinedPaneList.AddRange(New Constants.ChartType() {
                    Constants.ChartType.curve, Constants.ChartType.object,
                    Constants.ChartType.mapm
        })
            ' Proportions pair by position with the three pane types added above, so the object
            ' pane gets twice the share of the curve pane or the mapm pane.
            .CustomCombinedProportions.AddRange(New Single() {1, 2, 1})
            .ShowPitchAngleLabels = True
            .ScaleChart = False
            .MinSpaceRight = 30
            .MinSpace = 60
            .ShowMinimumMaximumWOVCurves = True
            .PreventOverlapOnLabels = False
            ' Both lists are cleared before AddRange so these values replace whatever the base
            ' class put there instead of being appended to it.
            .EfficiencyList.Clear()
            .EfficiencyList.AddRange(New Double() _
            {-20, -30, -40, -50, -60, -65, -70, -75, -78, -80, -90,
                        20, 30, 40, 50, 60, 65, 70, 75, 78, 80
            })
            .PowerList.Clear()
            .PowerList.AddRange(New Double() _
            {
                0.18, 0.25, 0.37, 0.55, 0.75, 1.1, 1.5, 2.2, 3, 4, 5.5,
                7.5, 11, 15,
                18.5, 22, 30, 37, 45, 55, 75, 90, 110, 132, 160, 200, 250, 315
                })
        End With
    End Sub
#End Region
    Public FanGroupId As String
    Public BearingTypes() As String
    Public FanTestId As String
    Public TestSpeed As Integer
    Public TestSize As Integer
    Public DesignSpeed As Integer
    Public ImpellerDesign As String
    Public FanStyle As String
    Public FanClass As String
    Public Poles As Integer
    Public Drives As New Drives
    Public FanJ As Single
    Public FanShaft As Integer
    Public SoundDesign As SoundDesign
    Public Isolators As Isolators
    Public Standard As Boolean = True
    Public RecommendedOperatingRange As Boolean = True

    Public DriveLoss As Double
    Public DrawingImageLocation As String
    Public Dimensions As New Generic.List(Of Generic.KeyValuePair(Of String, String))
    Public FanDimensionId As String
    Public AMCA_AIR() As String
    Public AMCA_SOUND() As String
    Public AMCA_FEG() As String
    Public AMCA_FEI() As String
    Public AMCA_MeasurementType As String
    Public AMCA_NonCertifiedModifications As Boolean
    Public IsEC As Boolean = False
    Public MultipleFanQty As Integer = 1
    Public Width As Integer
    Public Height As Integer
    Public FEI As Double
    Public Bearing As Constants.BearingLoad
    Public FanWall As FanWall
    Public InstallationCorrectionFactor As Double
    Public ReadOnly Property FullDescription() As String
        Get
            ' Axial fans carry the rounded pitch angle, either substituted for a "%PA" placeholder
            ' or appended after " / ". Description "AX500" at 27.6° gives "AX500 / 28°".
            ' Math.Round uses banker's rounding, so 26.5 gives 26.
            If FanType = Constants.FanType.axial Then
                If Description.Contains("%PA") Then
                    FullDescription = Description.Replace("%PA", Math.Round(SelectionPitchAngle) & "°")
                Else
                    FullDescription = Description & " / " & Math.Round(SelectionPitchAngle) & "°"
                End If
            Else
                ' VB string equality treats Nothing as "", so an unset FanStyle or FanClass counts
                ' as empty here.
                If Not FanStyle = "" Or Not FanClass = "" Then
                    FullDescription = Description
                    If Not FanStyle = "" Then
                        ' Style is joined with "/", and direct-drive fans then get the bearing
                        ' letter. Description "CF", style "B", High bearing and class "II" give
                        ' "CF/BH (II)".
                        FullDescription = Description & "/" & FanStyle

                        If SelectionInformation IsNot Nothing AndAlso SelectionInformation.DriveType = Constants.DriveType.direct Then
                            FullDescription += SelectionTools.BearingLoadToShortString(CType(SelectionInformation, GarverelSelectionInformation).Bearing)
                        End If
                    End If
                    If Not FanClass = "" Then
                        ' InStr returns 0 only when FanClass does not occur in FanStyle, so a
                        ' class already present in the style text is not repeated.
                        If InStr(FanStyle, FanClass) = 0 Then FullDescription = FullDescription & " (" & FanClass & ")"
                    End If
                Else
                    FullDescription = Description
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key is rebuilt on every read, and the setter discards assigned values. This uses the
    ''' fan's own Bearing field, whereas FullDescription reads the bearing from
    ''' SelectionInformation.
    ''' </summary>
    Public Property PriceIndex() As String
        Get
            If FanType = Constants.FanType.axial And SelectionPitchAngle > 0 Then
                ' An axial fan with a positive pitch angle gives "SKU/angle", for example
                ' "A123/28". Any other fan falls through to SKU plus style plus bearing letter.
                PriceIndex = String.Format("{0}/{1}", SKU, Math.Round(SelectionPitchAngle))
            Else
                PriceIndex = SKU
                If Not FanStyle = "" Then PriceIndex += FanStyle
                If SelectionInformation IsNot Nothing AndAlso SelectionInformation.DriveType = Constants.DriveType.direct Then
                    PriceIndex += SelectionTools.BearingLoadToShortString(Bearing)
                End If
            End If
        End Get
        Set

        End Set
    End Property

End Class
