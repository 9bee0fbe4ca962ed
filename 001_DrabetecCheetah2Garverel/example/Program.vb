''' <summary>
''' Does what the host does with the plug-in: lists the products, then selects fans with the products and the
''' selection information given as JSON, and prints the JSON result and the record of every fan tried.
''' Usage: GarverelExample [products JSON] [selection information JSON] [data file]
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        Dim Plugin As New Drabetec.Cheetah2.Garverel.SimpleSelection
        Dim DataFile As String = If(args.Length > 2, args(2), "")
        Dim Products As List(Of String) = Plugin.GetProducts(Nothing, DataFile)
        Console.WriteLine("Products: " & String.Join(", ", Products))
        If args.Length < 2 Then
            Console.WriteLine("Usage: GarverelExample '[""CBD"",""CEC""]' '{""Volume"":1.0,""Pressure"":500}' [data file]")
            Return If(args.Length = 0, 0, 2)
        End If
        Console.WriteLine(Plugin.SelectionJSON(args(0), args(1), DataFile))
        For Each Result In Plugin.ResultInfo
            Console.WriteLine($"{Result.FanGroup,-5} {Result.SKU,-12} result {CInt(Result.SelectionResult)}  {Result.ActualVolume:0.000} m3/s  {Result.ActualPressure:0} Pa  {Result.ActualPower:0.00} kW  {Result.RejectionText}")
        Next
        Return 0
    End Function
End Module
