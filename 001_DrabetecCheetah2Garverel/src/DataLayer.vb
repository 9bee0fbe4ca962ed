Imports System.Data.OleDb
Imports Drabetec.Cheetah2.Garverel.dbGarverelTableAdapters

''' <summary>
''' Reads the data file for a selection: the candidate fans, their motors, limits, sound and belt drives. Each
''' query runs on the connection it is handed.
''' </summary>
Public Class DataLayer
    ''' <summary>
    ''' Raised for each candidate fan. The handler sets Selected when it selects the fan, and Cancel to end the
    ''' selection.
    ''' </summary>
    Public Event OnFanFound(ByVal Fan As GarverelFan, ByRef Selected As Boolean, ByRef Cancel As Boolean)

    ''' <summary>The air temperature, in °C, at which the limits are checked.</summary>
    Private Const AmbientTemperature As Short = 20

    Private Shared Function Query(Connection As OleDbConnection, Sql As String, ParamArray Values() As Object) As DataTable
        Dim Command As New OleDbCommand(Sql, Connection)
        For Each Value As Object In Values
            Command.Parameters.Add(New OleDbParameter("?", Value))
        Next
        Dim Table As New DataTable
        Call New OleDbDataAdapter(Command).Fill(Table)
        Return Table
    End Function

    ''' <summary>
    ''' Raises OnFanFound for each fan of Info.FanGroups, in order of size, whose motor poles are among
    ''' Info.MotorPoles (an EC fan whatever its poles). Each fan carries its own copy of Info, which takes the
    ''' fan's standard construction when Info names none. Returns the first fan selected, or Nothing.
    ''' </summary>
    Public Function GetData(Info As GarverelSelectionInformation, Connection As OleDbConnection) As GarverelFan
        Dim Poles() As String = If(Info.MotorPoles, "").Split(","c).Select(Function(Pole) Pole.Trim).ToArray
        Dim First As GarverelFan = Nothing
        For Each Group As String In Info.FanGroups
            For Each Row As DataRow In Query(Connection, "SELECT * FROM tFanHeader WHERE fFanGroupId = ? ORDER BY fFanSize", Group).Rows
                If Not CBool(Row!fEC) AndAlso Not Poles.Contains(CStr(Row!fPoles)) Then Continue For
                Dim Fan As GarverelFan = ReadFan(Row, Info, Connection)
                Dim Selected, Cancel As Boolean
                RaiseEvent OnFanFound(Fan, Selected, Cancel)
                If Selected AndAlso First Is Nothing Then First = Fan
                If Cancel Then Return First
            Next
        Next
        Return First
    End Function

    Private Function ReadFan(Row As DataRow, Info As GarverelSelectionInformation, Connection As OleDbConnection) As GarverelFan
        Dim Fan As New GarverelFan With {
            .SelectionInformation = Helpers.Clone(Info, True),
            .FanGroupId = CStr(Row!fFanGroupId), .SKU = CStr(Row!fSKU), .Description = CStr(Row!fDescription),
            .FanTestId = CStr(Row!fFanTestId), .FanType = CType(CInt(Row!fFanType), Constants.FanType),
            .IsEC = CBool(Row!fEC), .Poles = CInt(Row!fPoles), .TestSize = CInt(Row!fFanSize), .TestSpeed = CInt(Row!fTestSpeed),
            .SelectionPitchAngle = CDbl(Row!fPitchAngle), .Width = CInt(Row!fWidth), .Height = CInt(Row!fHeight)}
        With CType(Fan.SelectionInformation, GarverelSelectionInformation)
            If String.IsNullOrEmpty(.Construction) Then .Construction = CStr(Row!fConstruction)
        End With
        Dim Points As DataTable = Query(Connection, "SELECT fVolume, fPressure, fPower FROM tFanCurves WHERE fFanTestId = ? ORDER BY fVolume", Fan.FanTestId)
        With Fan.Curves
            .TestSpeed = Fan.TestSpeed
            .MinimumSpeed = CDbl(Row!fMinSpeed)
            .MaximumSpeed = CDbl(Row!fMaxSpeed)
            .Volume = Points.Rows.Cast(Of DataRow).Select(Function(Point) CDbl(Point!fVolume)).ToArray
            .Pressure = Points.Rows.Cast(Of DataRow).Select(Function(Point) CDbl(Point!fPressure)).ToArray
            .Power = Points.Rows.Cast(Of DataRow).Select(Function(Point) CDbl(Point!fPower)).ToArray
        End With
        Return Fan
    End Function

    ''' <summary>
    ''' The motors of the brand (Brand, or the selection's MotorBrand when Nothing), with the poles (EC motors for
    ''' an EC fan), rated for the fan's power plus, on a belt drive, the drive loss; smallest first.
    ''' </summary>
    Private Function FindMotors(Fan As GarverelFan, Connection As OleDbConnection, Poles As Integer, Brand As String) As List(Of GarverelMotor)
        Dim Info As GarverelSelectionInformation = CType(Fan.SelectionInformation, GarverelSelectionInformation)
        Dim Power As Double = Conversion.ChangePowerUnit(Fan.SelectionPower, Info.PowerUnit, Constants.PowerUnit.BkW, False)
        If Info.DriveType = Constants.DriveType.belt Then
            Fan.DriveLoss = SelectionTools.CalculateDriveLoss(Fan, Poles)
            Power += Fan.DriveLoss
        End If
        Return Query(Connection, "SELECT * FROM tMotors WHERE fBrand = ? AND fPoles = ? AND fEC = ? AND fRating >= ? ORDER BY fRating",
                     If(Brand, Info.MotorBrand), Poles, Fan.IsEC, Power).Rows.Cast(Of DataRow).Select(
                     Function(Row) New GarverelMotor With {.Brand = CStr(Row!fBrand), .Description = CStr(Row!fFrame), .RatedPower = CDbl(Row!fRating),
                                                           .RatedSpeed = CInt(Row!fSpeed), .Efficiency = CDbl(Row!fEfficiency), .Shaft = CInt(Row!fShaft)}).ToList
    End Function

    ''' <summary>Fills the fan's motors (see FindMotors); the smallest becomes its active motor. Returns how many were found.</summary>
    Public Function MotorSelection(Fan As GarverelFan, Connection As OleDbConnection, Poles As Integer, Brand As String) As Integer
        Fan.Motors.Clear()
        For Each Motor As GarverelMotor In FindMotors(Fan, Connection, Poles, Brand)
            Fan.Motors.Add(Motor)
        Next
        Fan.Motors.ActiveMotor = If(Fan.Motors.Count > 0, CType(Fan.Motors(0), Motor), Nothing)
        Return Fan.Motors.Count
    End Function

    ''' <summary>
    ''' Finds the lowest style and class, from the selection's MinStyle and MinClass up, whose limits hold the
    ''' fan's group, size, construction, test, drive, speed and power at the ambient temperature, and whose
    ''' minimum speed the fan reaches. Sets the fan's FanStyle and FanClass; False when none holds.
    ''' </summary>
    Public Function ApplyLimitsFilter(Fan As GarverelFan, Connection As OleDbConnection) As Boolean
        Dim Info As GarverelSelectionInformation = CType(Fan.SelectionInformation, GarverelSelectionInformation)
        Dim Power As Double = Conversion.ChangePowerUnit(Fan.SelectionPower, Info.PowerUnit, Constants.PowerUnit.BkW, False)
        Dim Limits As New dbGarverel.LimitFiltersDataTable
        Using Adapter As New LimitFiltersTableAdapter
            Adapter.Connection = Connection
            Adapter.FillByFilters(Limits, CShort(Math.Ceiling(Fan.SelectionSpeed)), CDec(Power), Info.MinStyle, AmbientTemperature, AmbientTemperature,
                                  Fan.FanGroupId, Fan.TestSize, Fan.TestSize, Info.Construction, Fan.FanTestId, Info.MinClass, Info.DriveType.ToString)
        End Using
        For Each Row As DataRow In Limits.Rows
            If Row.IsNull("fMinSpeed") OrElse Fan.SelectionSpeed >= CInt(Row!fMinSpeed) Then
                Fan.FanStyle = CStr(Row!fFanStyle)
                Fan.FanClass = CStr(Row!fFanClass)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The fan's sound power in the eight octave bands from 63 Hz: its test at TestSpeed, scaled by the fan law
    ''' (50 log of the speed ratio).
    ''' </summary>
    Public Sub SoundSelection(Fan As GarverelFan, Connection As OleDbConnection)
        If Fan.SoundDesign Is Nothing Then Fan.SoundDesign = New SoundDesign
        Dim SpeedCorrection As Double = 50 * Math.Log10(Fan.SelectionSpeed / Fan.TestSpeed)
        For Each Row As DataRow In Query(Connection, "SELECT fBand, fSWL FROM tFanSound WHERE fFanTestId = ?", Fan.FanTestId).Rows
            Fan.SoundDesign.FanSWLdB(CInt(Row!fBand)) = CDbl(Row!fSWL) + SpeedCorrection
        Next
        Fan.SoundDesign.FanVolumeFlowM3S = Conversion.ChangeVolumeUnit(Fan.SelectionVolume, Fan.SelectionInformation.VolumeUnit, Constants.VolumeUnit.MetrePerSecond, Constants.VolumeType.AtAnyOtherTemperature, Constants.VolumeType.AtAnyOtherTemperature, Nothing, False)
        Fan.SoundDesign.MaxPressurePa = Fan.SelectionPressure
    End Sub

    ''' <summary>
    ''' Belt drives for the fan's selection speed: for each motor pole count and belt section that DriveInfo
    ''' allows, the smallest motor for the fan, and of the section's standard pulleys the pair nearest the speed
    ''' ratio (the smallest of equally near pairs); the standard belt nearest the length at DriveInfo.Distance (mm)
    ''' and enough belts for the motor's rating. The nearest to the fan speed, then the fewest belts, comes first
    ''' and is the active drive.
    ''' </summary>
    Public Function SelectDrives(Fan As GarverelFan, DriveInfo As DriveInformation, Connection As OleDbConnection) As Drives
        Dim Found As New List(Of Drive)
        Dim Poles = {(2, DriveInfo.Pole2), (4, DriveInfo.Pole4), (6, DriveInfo.Pole6), (8, DriveInfo.Pole8)}
        ' Each allowed section's standard pulleys and belts and its belt rating, read once for every pole count.
        Dim Sections As New List(Of (Name As String, Pulleys As Double(), Belts As Double(), Rating As DataRow))
        For Each Section In {("SPZ", DriveInfo.SPZ), ("SPA", DriveInfo.SPA), ("SPB", DriveInfo.SPB), ("SPC", DriveInfo.SPC)}.Where(Function(S) S.Item2)
            Dim Pulleys() As Double = Query(Connection, "SELECT fPitchDiameter FROM tPulleys WHERE fSection = ? ORDER BY fPitchDiameter", Section.Item1).Rows.Cast(Of DataRow).Select(Function(Row) CDbl(Row!fPitchDiameter)).ToArray
            Dim Belts() As Double = Query(Connection, "SELECT fLength FROM tBelts WHERE fSection = ?", Section.Item1).Rows.Cast(Of DataRow).Select(Function(Row) CDbl(Row!fLength)).ToArray
            Dim Rating As DataRow = Query(Connection, "SELECT fMaxTension, fMassPerMetre FROM tBeltSections WHERE fSection = ?", Section.Item1).Rows.Cast(Of DataRow).FirstOrDefault
            If Pulleys.Length > 0 AndAlso Belts.Length > 0 AndAlso Rating IsNot Nothing Then Sections.Add((Section.Item1, Pulleys, Belts, Rating))
        Next
        For Each Pole In Poles.Where(Function(P) P.Item2)
            Dim Motor As GarverelMotor = FindMotors(Fan, Connection, Pole.Item1, Nothing).FirstOrDefault
            If Motor Is Nothing Then Continue For
            For Each Section In Sections
                Dim Drive As New Drive With {.Motor = Motor, .MotorPoles = Pole.Item1, .PulleyType = Section.Name, .FanSpeed = CSng(Fan.SelectionSpeed),
                                             .RequiredSpeedRatio = CSng(Motor.RatedSpeed / Fan.SelectionSpeed), .Deviation = Single.MaxValue}
                For Each MotorPulley As Double In Section.Pulleys
                    Dim FanPulley As Double = Nearest(Section.Pulleys, MotorPulley * Drive.RequiredSpeedRatio)
                    Dim Deviation As Double = 100 * (Motor.RatedSpeed * MotorPulley / FanPulley - Fan.SelectionSpeed) / Fan.SelectionSpeed
                    If Math.Abs(Deviation) < Math.Abs(Drive.Deviation) - 0.001 Then
                        Drive.MotorPulleySize = CSng(MotorPulley)
                        Drive.FanPulleySize = CSng(FanPulley)
                        Drive.Deviation = CSng(Deviation)
                    End If
                Next
                Dim D As Double = Drive.FanPulleySize, M As Double = Drive.MotorPulleySize, C As Double = DriveInfo.Distance
                Drive.ActualSpeedRatio = CSng(D / M)
                Drive.ActualFanSpeed = CSng(Motor.RatedSpeed / Drive.ActualSpeedRatio)
                Drive.TheoCentres = CSng(C)
                Drive.TheoBeltLength = CSng(2 * C + Math.PI * (D + M) / 2 + (D - M) ^ 2 / (4 * C))
                Drive.BeltLength = CSng(Nearest(Section.Belts, Drive.TheoBeltLength))
                Dim B As Double = 2 * Drive.BeltLength - Math.PI * (D + M)
                Drive.ActualCentres = CSng((B + Math.Sqrt(B * B - 8 * (D - M) ^ 2)) / 8)
                Drive.ArcOfContact = CSng(180 - 57 * (D - M) / Drive.ActualCentres)
                Drive.BeltSpeed = CSng(Math.PI * M * Motor.RatedSpeed / 60000)
                Drive.BeltPower = CSng((CDbl(Section.Rating!fMaxTension) - CDbl(Section.Rating!fMassPerMetre) * Drive.BeltSpeed ^ 2) * Drive.BeltSpeed / 1000)
                Drive.TheoNumberBelts = CSng(Motor.RatedPower / Drive.BeltPower)
                Drive.NumberBelts = CSng(Math.Ceiling(Drive.TheoNumberBelts))
                Found.Add(Drive)
            Next
        Next
        Dim Result As New Drives
        For Each Drive As Drive In Found.OrderBy(Function(Item) Math.Abs(Item.Deviation)).ThenBy(Function(Item) Item.NumberBelts)
            Result.Add(Drive)
        Next
        If Result.Count > 0 Then Result.ActiveDrive = Result(0) Else Result.RejectionString = "No Drive Found"
        Return Result
    End Function

    Private Shared Function Nearest(Values() As Double, Target As Double) As Double
        Return Values.OrderBy(Function(Value) Math.Abs(Value - Target)).First
    End Function
End Class
