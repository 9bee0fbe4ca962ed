''' <summary>
''' Does what the host does with the plug-in: lists the products, then selects fans with the products and the
''' selection information given as JSON, and prints the JSON result and the record of every fan tried. With
''' --drives and the shaft centres in mm, it then selects belt drives, every section and pole count allowed, for
''' the first fan selected.
''' Usage: GarverelExample [products JSON] [selection information JSON] [data file] [--drives centres]
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        Dim Switch As Integer = Array.IndexOf(args, "--drives")
        Dim Centres As Single = If(Switch >= 0 AndAlso Switch + 1 < args.Length, CSng(args(Switch + 1)), 0)
        If Switch >= 0 Then args = args.Take(Switch).Concat(args.Skip(Switch + 2)).ToArray
        Dim Plugin As New Drabetec.Cheetah2.Garverel.SimpleSelection
        Dim DataFile As String = If(args.Length > 2, args(2), "")
        Dim Products As List(Of String) = Plugin.GetProducts(Nothing, DataFile)
        Console.WriteLine("Products: " & String.Join(", ", Products))
        If args.Length < 2 Then
            Console.WriteLine("Usage: GarverelExample '[""CBD"",""CEC""]' '{""Volume"":1.0,""Pressure"":500}' [data file] [--drives 500]")
            Return If(args.Length = 0, 0, 2)
        End If
        Console.WriteLine(Plugin.SelectionJSON(args(0), args(1), DataFile))
        For Each Result In Plugin.ResultInfo
            Console.WriteLine($"{Result.FanGroup,-5} {Result.SKU,-12} result {CInt(Result.SelectionResult)}  {Result.ActualVolume:0.000} m3/s  {Result.ActualPressure:0} Pa  {Result.ActualPower:0.00} kW  {Result.RejectionText}")
        Next
        If Switch < 0 Then Return 0
        Dim Fan = Plugin.Selection(Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(args(0)),
                                   Newtonsoft.Json.JsonConvert.DeserializeObject(Of Drabetec.Cheetah2.Garverel.GarverelSelectionInformation)(args(1)), DataFile).FirstOrDefault
        If Fan Is Nothing Then Return 1
        Dim Drives = Plugin.SelectDrives(Fan, New Drabetec.Cheetah2.Garverel.DriveInformation With {
            .Distance = Centres, .SPZ = True, .SPA = True, .SPB = True, .SPC = True, .Pole2 = True, .Pole4 = True, .Pole6 = True, .Pole8 = True}, DataFile)
        Console.WriteLine($"Drives for {Fan.SKU} at {Fan.SelectionSpeed:0} rpm: {Drives.RejectionString}")
        For Each Drive In Drives.items
            Console.WriteLine($"{Drive.PulleyType} {Drive.MotorPoles}-pole {Drive.MotorKW} kW  pulleys {Drive.MotorPulleySize}/{Drive.FanPulleySize} mm  {Drive.NumberBelts} x {Drive.BeltLength} mm belt, centres {Drive.ActualCentres:0} mm  fan {Drive.ActualFanSpeed:0} rpm ({Drive.Deviation:0.0}%)")
        Next
        Return 0
    End Function
End Module
