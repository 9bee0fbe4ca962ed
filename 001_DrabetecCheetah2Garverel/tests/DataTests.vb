Imports Drabetec.Cheetah2
Imports Drabetec.Cheetah2.Garverel.dbGarverelTableAdapters
Imports Microsoft.Data.Sqlite
Imports Xunit

''' <summary>The look-ups of the data file, and the belt drives selected from it.</summary>
Public Class DataTests
    ''' <summary>
    ''' The data file in the Data folder of the test output, which the tests pass to the selection
    ''' calls that take a path.
    ''' </summary>
    Private Shared ReadOnly DataFile As String = IO.Path.Combine(AppContext.BaseDirectory, "Data", "garverel.dat")

    <Fact>
    Public Sub GetProductsAndSelectionReadTheDataFileTheyAreGiven()
        ' With no arguments GetProducts reads the data file it opens by default and lists its
        ' three groups.
        Assert.Equal({"AXL", "CBD", "CEC"}, New SimpleSelection().GetProducts())

        ' The test works on a copy with a unique name, so deleting rows from it never touches the
        ' shared data file that other tests read.
        Dim Copy As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString & ".dat")
        IO.File.Copy(DataFile, Copy)
        ' Pooling is off so the SQLite file is released when the Using block ends.
        Using Connection As New SqliteConnection("Data Source=" & Copy & ";Pooling=False")
            Connection.Open()
            ' After this, the copy lists only CBD and CEC. With every limit row gone, no fan can
            ' pass the class check.
            Call New SqliteCommand("DELETE FROM tFanGroups WHERE fFanGroupId = 'AXL'; DELETE FROM tLimits", Connection).ExecuteNonQuery()
        End Using
        Dim Plugin As New SimpleSelection
        Assert.Equal({"CBD", "CEC"}, Plugin.GetProducts(Nothing, Copy))
        ' The selection's limits come from the same file.
        Assert.Empty(Plugin.Selection(New List(Of String) From {"CBD"}, New GarverelSelectionInformation With {.Volume = 1.0, .Pressure = 500}, Copy))
        ' Each candidate is rejected with code 2000, the code that RejectedFansCarryTheirReason
        ' pairs with "No Suitable Class Found For Operating Speed".
        Assert.All(Plugin.ResultInfo, Sub(Result) Assert.StartsWith("2000", Result.RejectionText))
    End Sub

    ''' <summary>
    ''' Returns one column's values, boxed, from every row in row order, so they can be compared
    ''' with an expected array.
    ''' </summary>
    Private Shared Function Column(Table As DataTable, Name As String) As Object()
        Return Table.Rows.Cast(Of DataRow).Select(Function(Row) Row(Name)).ToArray
    End Function

    <Fact>
    Public Sub TableAdaptersReturnTheirRows()
        Assert.Equal({"Generic", "Premium"}, Column(New vMotorBrandsTableAdapter().GetData(), "fBrand"))
        Assert.Equal({"CBD", "CBD", "CEC"}, Column(New tClassesTableAdapter().GetData(), "fFanGroup"))

        Dim Sizes As New dbGarverel.DistinctFanSizeDataTable
        Call New DistinctFanSizeTableAdapter().Fill(Sizes, "CBD")
        ' The sizes are sorted before the comparison, so the order the query returns them in is
        ' not asserted.
        Assert.Equal({315, 400, 500}, Column(Sizes, "fFanSize").Cast(Of Integer).OrderBy(Function(Size) Size))

        Dim Ratings As New dbGarverel.DistinctRatingDataTable
        Call New DistinctRatingTableAdapter().Fill(Ratings)
        ' The ratings are compared in the order returned, so this also asserts that they come back
        ' ascending.
        Assert.Equal({0.37, 0.5, 0.55, 0.75, 1, 1.1, 1.5, 2, 2.2, 3, 4, 5.5, 7.5, 11}, Column(Ratings, "fRating").Cast(Of Double))

        Dim Labels As dbGarverel.tLexiconDataTable = New tLexiconTableAdapter().GetData(49)
        ' For language 49 the lexicon gives three words, and the second row carries the pressure
        ' label's desktop name.
        Assert.Equal({"Volumenstrom", "Druck", "Leistung"}, Column(Labels, "fWord"))
        Assert.Equal("lblPressure", CStr(Labels.Rows(1)("fDesktopLabel")))

        Dim Groups As New dbGarverel.vFanGroupsDataTable
        Dim GroupsAdapter As New vFanGroupsTableAdapter
        Assert.Equal(3, GroupsAdapter.GetData().Rows.Count)
        ' GetData returns all three groups, while FillByFanDesign with "EC" keeps only CEC.
        GroupsAdapter.FillByFanDesign(Groups, "EC")
        Assert.Equal({"CEC"}, Column(Groups, "fFanGroup"))
    End Sub

    ''' <summary>The twelve filters each hold a limit back; Nothing in a text filter passes no row.</summary>
    <Theory>
    <InlineData(1500S, 1.0, "A", "CBD400", "A,B")>
    <InlineData(1700S, 1.0, "A", "CBD400", "B")>
    <InlineData(1500S, 1.0, "B", "CBD400", "B")>
    <InlineData(2300S, 1.0, "A", "CBD400", "")>
    <InlineData(2000S, 2.0, "A", "CEC450", "A")>
    <InlineData(2000S, 3.0, "A", "CEC450", "")>
    <InlineData(1500S, 1.0, Nothing, "CBD400", "")>
    Public Sub LimitFiltersHoldBackWhatExceedsALimit(Speed As Short, Power As Double, Style As String, Test As String, Styles As String)
        Dim Limits As New dbGarverel.LimitFiltersDataTable
        Dim Group As String = Test.Substring(0, 3)
        ' The twelve filter values bind by position to the query's markers, and the returned count
        ' is the number of rows filled.
        Dim Count As Integer = New LimitFiltersTableAdapter().FillByFilters(Limits, Speed, CDec(Power), Style, 20, 20, Group, 400, 400, "Galvanised", Test, "I", "direct")

        Assert.Equal(Styles, String.Join(",", Column(Limits, "fFanStyle")))
        Assert.Equal(Count, Limits.Rows.Count)
    End Sub

    Private Shared Function BeltDrivenFan(Plugin As SimpleSelection) As GarverelFan
        Dim Info As New GarverelSelectionInformation With {.Volume = 1.0, .Pressure = 500, .DriveType = Constants.DriveType.belt}
        ' First throws when CBD-500-4 is not among the selected fans, which fails the calling
        ' test.
        Return Plugin.Selection(New List(Of String) From {"CBD"}, Info, DataFile).Cast(Of GarverelFan).First(Function(F) F.SKU = "CBD-500-4")
    End Function

    <Fact>
    Public Sub SelectDrivesFindsBeltDrivesForTheFanSpeed()
        Dim Plugin As New SimpleSelection
        Dim Fan As GarverelFan = BeltDrivenFan(Plugin)

        ' The drives are asked for at 500 mm centres, with SPA and SPB belt sections and both
        ' 2-pole and 4-pole motors allowed.
        Dim Drives As Drives = Plugin.SelectDrives(Fan, New DriveInformation With {.Distance = 500, .SPA = True, .SPB = True, .Pole4 = True, .Pole2 = True}, DataFile)

        Assert.Equal(4, Drives.Count)
        Dim Active As Drive = Drives.ActiveDrive
        Assert.Same(Drives(0), Active)
        Assert.True(Math.Abs(Active.Deviation) <= Drives.items.Min(Function(D) Math.Abs(D.Deviation)))
        ' Deviation is a percentage of the selected speed. A deviation of 2 at 1000 rpm means 1020
        ' rpm, checked to whole rpm.
        Assert.Equal(Fan.SelectionSpeed * (1 + Active.Deviation / 100), Active.ActualFanSpeed, 0)
        Assert.All(Drives.items, Sub(D)
                                     ' The fan speed follows the pulley ratio: 1450 × 100 / 140
                                     ' gives 1035.71. Every drive stays within 5% of the selected
                                     ' speed.
                                     Assert.Equal(D.MotorSpeed * D.MotorPulleySize / D.FanPulleySize, D.ActualFanSpeed, 2)
                                     Assert.InRange(D.ActualFanSpeed, 0.95 * Fan.SelectionSpeed, 1.05 * Fan.SelectionSpeed)
                                     ' The belt count is the smallest whose combined belt power
                                     ' covers the motor's kW.
                                     Assert.InRange(D.MotorKW, D.BeltPower * (D.NumberBelts - 1), D.BeltPower * D.NumberBelts)
                                 End Sub)
        Assert.InRange(Active.ActualCentres, 400, 600)
    End Sub

    <Fact>
    Public Sub SelectDrivesWithNoSectionAllowedFindsNone()
        Dim Plugin As New SimpleSelection
        ' With neither SPA nor SPB set, no belt section is allowed, so no drive can be built.
        Dim None As Drives = Plugin.SelectDrives(BeltDrivenFan(Plugin), New DriveInformation With {.Distance = 500, .Pole4 = True}, DataFile)

        Assert.Equal(0, None.Count)
        Assert.Null(None.ActiveDrive)
        Assert.Equal("No Drive Found", None.RejectionString)
    End Sub
End Class
