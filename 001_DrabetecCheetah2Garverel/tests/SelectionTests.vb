Imports Drabetec.Cheetah2
Imports Xunit

''' <summary>Fan selection through the plug-in's entry points, on the data file built beside the tests.</summary>
Public Class SelectionTests
    Private Shared Function Duty(Volume As Double, Pressure As Double) As GarverelSelectionInformation
        ' Only the duty is set here, so the drive type, multiple fans and the other options keep
        ' their defaults.
        Return New GarverelSelectionInformation With {.Volume = Volume, .Pressure = Pressure}
    End Function

    ''' <summary>The duty on the CBD group's 4-pole fans with the brand's motors, as Selection.GetData takes it.</summary>
    Private Shared Function GroupDuty(Volume As Double, Pressure As Double, Brand As String) As GarverelSelectionInformation
        ' Selection.GetData takes the fan groups, poles, brand and minimum style and class from
        ' the information itself.
        Return New GarverelSelectionInformation With {.Volume = Volume, .Pressure = Pressure, .FanGroups = New ArrayList From {"CBD"},
                                                      .MotorPoles = "4", .MotorBrand = Brand, .MinStyle = "A", .MinClass = "I"}
    End Function

    <Fact>
    Public Sub SelectionReturnsFansThatMeetTheDutyAndRecordsEveryCandidate()
        Dim Plugin As New SimpleSelection
        Dim Fans As List(Of Fan) = Plugin.Selection(New List(Of String) From {"CBD", "CEC"}, Duty(1.0, 500))

        ' Four fans meet 1.0 m³/s at 500 Pa. ResultInfo records all five candidates, the rejected
        ' CEC-310-EC among them.
        Assert.Equal({"CBD-315-4", "CBD-400-4", "CBD-500-4", "CEC-450-EC"}, Fans.Select(Function(F) F.SKU))
        For Each Fan As GarverelFan In Fans
            Assert.Equal(1.0, Fan.SelectionVolume, 6)
            Assert.Equal(500, Fan.SelectionPressure, 3)
            ' The active motor's rating must cover the fan's shaft power, and input power must
            ' exceed shaft power.
            Assert.True(Fan.Motors.ActiveMotor.RatedPower >= Fan.SelectionPower)
            Assert.Equal("A", Fan.FanStyle)
            Assert.Equal("I", Fan.FanClass)
            Assert.True(Fan.SoundDesign.FanSWLdB.All(Function(dB) dB > 50))
            Assert.True(Fan.SelectionSpecificFanPower > 0 AndAlso Fan.SelectionInputPower > Fan.SelectionPower)
            ' Only EC fans get a fan energy index above zero.
            Assert.Equal(Fan.IsEC, Fan.FEI > 0)
        Next
        Dim Rejected = Plugin.ResultInfo.Single(Function(R) R.SKU = "CEC-310-EC")
        Assert.Equal(0, CInt(Rejected.SelectionResult))
        Assert.StartsWith("1200 - Above Maximum Speed", Rejected.RejectionText)
        Assert.Equal(5, Plugin.ResultInfo.Count)
    End Sub

    <Fact>
    Public Sub DutyNoFanReachesReturnsNoFansAndEveryRejection()
        Dim Plugin As New SimpleSelection
        ' No fan of the three groups reaches 10 m³/s at 800 Pa, yet each of the six candidates is
        ' recorded with its reason.
        Dim Fans As List(Of Fan) = Plugin.Selection(New List(Of String) From {"CBD", "CEC", "AXL"}, Duty(10, 800))

        Assert.Empty(Fans)
        Assert.Equal(6, Plugin.ResultInfo.Count)
        Assert.All(Plugin.ResultInfo, Sub(R)
                                          Assert.Equal(0, CInt(R.SelectionResult))
                                          Assert.False(String.IsNullOrEmpty(R.RejectionText))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub SelectionJSONReturnsTheSelectedFansAsJSON()
        Dim Plugin As New SimpleSelection
        ' Both arguments are JSON text: the groups as an array and the duty as an object. The
        ' result is a JSON array of fans, and Fans(1) is CBD-400-4.
        Dim Json As String = Plugin.SelectionJSON("[""CBD""]", "{""Volume"": 1.0, ""Pressure"": 500}")

        Dim Fans = Newtonsoft.Json.Linq.JArray.Parse(Json)
        Assert.Equal({"CBD-315-4", "CBD-400-4", "CBD-500-4"}, Fans.Select(Function(F) CStr(F("SKU"))))
        Assert.Equal("CBD 400 backward-curved centrifugal/A (I)", CStr(Fans(1)("FullDescription")))
    End Sub

    <Fact>
    Public Sub SelectionInformationOfAnotherTypeIsRefused()
        ' A plain SelectionInformation is refused with an exception that names the expected type.
        Dim Ex = Assert.Throws(Of Exception)(Function() New SimpleSelection().Selection(New List(Of String) From {"CBD"}, New SelectionInformation))
        Assert.Contains("GarverelSelectionInformation", Ex.Message)
    End Sub

    <Fact>
    Public Sub GetDataRaisesSelectionCompleteWithTheCount()
        Dim Selection As New Selection
        ' Starting at -1 means a missed completion event fails the count check.
        Dim Completed As Integer = -1
        AddHandler Selection.OnFanSelectionComplete, Sub(Count) Completed = Count

        Dim First As GarverelFan = Selection.GetData(GroupDuty(1.0, 500, "Generic"))

        Assert.Equal(3, Completed)
        Assert.Equal("CBD-315-4", First.SKU)
    End Sub

    ''' <summary>Each rejection of FinaliseFan and of the aerodynamic selection, through Selection.GetData.</summary>
    <Theory>
    <InlineData(1.0, 500, "Nowhere", "7000 - No Motor Found")>
    <InlineData(1.42, 1008, "Generic", "2000 - No Suitable Class Found For Operating Speed (2702)")>
    <InlineData(0.2, 1000, "Generic", "1100 - Fan Stalls At Duty")>
    Public Sub RejectedFansCarryTheirReason(Volume As Double, Pressure As Double, Brand As String, Reason As String)
        Dim Selection As New Selection
        Dim Rejections As New List(Of GarverelFan)
        ' The handler ignores Cancel and collects every fan that is unselected.
        AddHandler Selection.OnFanUnSelected, Sub(Fan As GarverelFan, ByRef Cancel As Boolean) Rejections.Add(Fan)

        Selection.GetData(GroupDuty(Volume, Pressure, Brand))

        Assert.Contains(Rejections, Function(Fan) Fan.SKU = "CBD-315-4" AndAlso Fan.RejectionText.StartsWith(Reason))
    End Sub

    <Fact>
    Public Sub BeltDrivenFanRunsAtItsMotorSpeed()
        Dim Info As GarverelSelectionInformation = Duty(1.0, 500)
        Info.DriveType = Constants.DriveType.belt
        Dim Fans As List(Of Fan) = New SimpleSelection().Selection(New List(Of String) From {"CBD"}, Info)

        Dim Fan As GarverelFan = Fans.Cast(Of GarverelFan).First(Function(F) F.SKU = "CBD-400-4")
        ' With a belt drive the fan is selected at the motor's rated speed, so the selection type
        ' becomes speed.
        Assert.Equal(Fan.Motors.ActiveMotor.RatedSpeed, Fan.SelectionSpeed, 6)
        Assert.Equal(Constants.SelectionType.speed, Fan.SelectionInformation.SelectionType)
        Assert.True(Fan.DriveLoss > 0)
    End Sub

    <Fact>
    Public Sub FanWallSelectionReturnsFansWithTheirLayout()
        Dim Info As GarverelSelectionInformation = Duty(4.0, 500)
        Info.AllowMultipleFans = True
        Info.RedundantFans = 1
        Info.PlenumWidth = 1500
        Info.PlenumHeight = 1200
        Dim Fans As List(Of Fan) = New SimpleSelection().Selection(New List(Of String) From {"CBD"}, Info)

        Assert.NotEmpty(Fans)
        For Each Fan As GarverelFan In Fans
            Dim Layout As FanWallLayout = Fan.FanWall.Layout
            Assert.True(Layout.Viable)
            ' The fan count is rows × columns, and the layout must fit within the 1500 by 1200
            ' plenum.
            Assert.Equal(Layout.NumberOfRows * Layout.NumberOfColumns, Fan.MultipleFanQty)
            Assert.True(Layout.MinimumPhysicalSpaceWidth <= 1500 AndAlso Layout.MinimumPhysicalSpaceHeight <= 1200)
            ' The redundant fan carries no share of the volume: a 2x3 wall of six fans gives 4.0 /
            ' 5 = 0.8 m³/s each.
            Assert.Equal(4.0 / (Fan.MultipleFanQty - 1), Fan.SelectionVolume, 6)
        Next
        Dim Layouts = CType(Fans(0), GarverelFan).FanWall.Layouts.Select(Function(L) L.Layout).ToList
        ' 2x3 is among the layouts considered, but 3x1 and 1x1 are not.
        Assert.Contains("2x3", Layouts)
        Assert.DoesNotContain("3x1", Layouts)
        Assert.DoesNotContain("1x1", Layouts)
    End Sub
End Class
