Imports Drabetec.Cheetah2
Imports Xunit

''' <summary>Fan descriptions, advised velocities, drive loss, projects and system balance.</summary>
Public Class FanTests
    <Fact>
    Public Sub FullDescriptionAndPriceIndexFollowTheFanType()
        Dim Axial As New GarverelFan With {.FanType = Constants.FanType.axial, .Description = "AX 630 %PA", .SKU = "AX630", .SelectionPitchAngle = 26.5}
        ' "%PA" is replaced by the pitch angle, shown as a whole number: 26.5 shows as 26. The
        ' price index appends the same number after a slash.
        Assert.Equal("AX 630 26°", Axial.FullDescription)
        Assert.Equal("AX630/26", Axial.PriceIndex)
        Axial.Description = "AX 630"
        ' Without "%PA" in the description, the angle is appended after " / ".
        Assert.Equal("AX 630 / 26°", Axial.FullDescription)

        Dim Centrifugal As New GarverelFan With {.FanType = Constants.FanType.centrifugal, .Description = "CBD 400", .SKU = "CBD400", .FanStyle = "B", .FanClass = "II", .Bearing = Constants.BearingLoad.High}
        CType(Centrifugal.SelectionInformation, GarverelSelectionInformation).Bearing = Constants.BearingLoad.Extended
        ' The bearing letter in the description comes from SelectionInformation (Extended gives
        ' X), not from the fan's own High, and class II follows in brackets.
        Assert.Equal("CBD 400/BX (II)", Centrifugal.FullDescription)
        ' The price index instead takes the fan's own bearing, H.
        Assert.Equal("CBD400BH", Centrifugal.PriceIndex)
        Centrifugal.FanClass = "B"
        Assert.Equal("CBD 400/BX", Centrifugal.FullDescription)
        Centrifugal.SelectionInformation.DriveType = Constants.DriveType.belt
        ' Once the drive is belt, the bearing letter is left out of the price index.
        Assert.Equal("CBD400B", Centrifugal.PriceIndex)
        Centrifugal.FanStyle = Nothing
        ' With no style, the description shows only the bearing letter in brackets.
        Assert.Equal("CBD 400 (B)", Centrifugal.FullDescription)

        ' A value outside the enum gives an empty string.
        Assert.Equal({"L", "M", "H", "X", ""}, {Constants.BearingLoad.Low, Constants.BearingLoad.Medium, Constants.BearingLoad.High, Constants.BearingLoad.Extended, CType(-1, Constants.BearingLoad)}.Select(AddressOf SelectionTools.BearingLoadToShortString))
    End Sub

    <Theory>
    <InlineData(0.5, 6.0)>
    <InlineData(1.0, 6.3333)>
    <InlineData(12, 11.5385)>
    <InlineData(60, 16.0)>
    Public Sub AdvisedVelocityFollowsTheVolume(Volume As Double, Velocity As Double)
        Dim Info As New GarverelSelectionInformation With {.Volume = Volume}
        ' The advised velocity rises with volume: 0.5 gives 6.0 and 60 gives 16.0. The velocity
        ' pressure is 0.6 × v², so 6.0 gives 21.6 Pa.
        Assert.Equal(Velocity, Info.AdvisedVelocity, 4)
        Assert.Equal(0.6 * Info.AdvisedVelocity ^ 2, Info.AdvisedVelocityPressure, 9)
    End Sub

    <Fact>
    Public Sub DriveLossFollowsThePoleTable()
        Dim Fan As New GarverelFan With {.SelectionPower = 3}
        ' At 3 kW the loss is 9.2% with 2 poles (0.276) and 6% with 4 poles (0.18).
        Assert.Equal(0.276, SelectionTools.CalculateDriveLoss(Fan, 2), 9)
        Assert.Equal(0.18, SelectionTools.CalculateDriveLoss(Fan, 4), 9)
    End Sub

    <Fact>
    Public Sub ProjectFindsAndRemovesItemsByGuid()
        Dim Project As New Project
        Dim First As New GarverelFan, Second As New GarverelFan
        Project.Add(First)
        ' Add returns the item's position, so the second fan lands at 1.
        Assert.Equal(1, Project.Add(Second))

        Assert.Same(Second, Project.FindByGuid(Second.Guid))
        ' Removing the first item moves the second to position 0.
        Project.RemoveByGuid(First.Guid)
        Assert.Equal(1, Project.Count)
        Assert.Same(Second, Project(0))
        Assert.Null(Project.FindByGuid(First.Guid))
    End Sub

    <Fact>
    Public Sub InterestPointsAreDeepCopiesOfTheBaseFan()
        Dim BaseFan As New GarverelFan With {.SKU = "CBD400", .SelectionVolume = 1}
        BaseFan.Curves.Volume = {0, 1, 2}
        Dim Balance As New SystemBalance(BaseFan)

        Dim Point As GarverelFan = Balance.AddInterestPoint()
        Point.SelectionVolume = 2
        ' Changing the copy's fields, its curve array and its SelectionInformation must leave the
        ' base fan unchanged, which shows the copy is deep.
        Point.Curves.Volume(1) = 5
        CType(Point.SelectionInformation, GarverelSelectionInformation).MotorBrand = "Premium"

        Assert.Equal("CBD400", Point.SKU)
        Assert.Equal(1, BaseFan.SelectionVolume)
        Assert.Equal(1, BaseFan.Curves.Volume(1))
        Assert.Null(CType(BaseFan.SelectionInformation, GarverelSelectionInformation).MotorBrand)

        Balance.RemoveInterestPoint(Point)
        Assert.Equal(0, Balance.InterestPoints.Count)
        Balance.AddInterestPoint()
        ' Giving the balance a new base fan clears its interest points.
        Balance.BaseFan = New GarverelFan
        Assert.Equal(0, Balance.InterestPoints.Count)
    End Sub
End Class
